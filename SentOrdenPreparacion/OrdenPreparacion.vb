Imports System.Data.SqlClient
Imports BD.ABD
Imports Funcion.Funcion
Imports SentDetallePc.DetPc
Imports System.Globalization

Public Class OrdenPreparacion

    Private sql As String
    Private sql1 As String
    Private sql2 As String
    Private cmd As SqlCommand
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    Private cnn As SqlConnection
    Private ser As New BD.ABD
    Private max As New Funcion.Funcion
    Private sentFuncion As New Funcion.Funcion
    Private sentFuncion2 As New Funcion.Cadenas
    Private sentdetpc As New SentDetallePc.DetPc
    Private codA As Long
    Private costo_promedio As Decimal
    Private ds As DataSet
    Private myTrans As SqlTransaction
    Private strFecha As String
    Private formato As CultureInfo = New CultureInfo("es-PY", True)
    Private fecha, b As Date
    Dim sqlc As SqlConnection
    Dim dtDetalle As New DataTable()
    Dim dtCodigo As New DataTable()
    Private auditoria As New SentAuditoria.Auditoria()
    Public Function insertarJefeAnterior(ByVal codVenta As Long, ByVal codEmpresa As Long, ByVal SucCodigo As Long, _
                                  ByVal CodComprobante As Integer, ByVal codUsuario As Long, _
                                  ByVal fechaPreparacion As String, _
                                  ByVal detalles As DataTable, ByVal codigo_ip As String, _
                                  ByVal NuevaEntrega As Boolean, _
                                  ByVal NumeroRemision As String, _
                                  ByVal direccion As String, _
                                  ByVal NumPC As String, _
                                  ByVal CodSucPreparacion As Long) As Boolean

        Dim cmd As New SqlCommand
        Dim myTrans As SqlTransaction
        Dim aux As Long
        Dim CodigoPreparada, codProducto As Long
        Dim CantidadVendida, CantidadPreparada, CantidadEntregada, CantidadAPreparar, PendienteEntregar, PendientePreparar As Decimal
        Dim CantAPrep As String
        Dim resultado As Boolean = False
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "PreparacionMercarderiaJefe")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        cmd.Parameters.AddWithValue("@FECHA", " " & fechaPreparacion & " ")
        cmd.Parameters.AddWithValue("@NUMREMISION", If(NumeroRemision, ""))
        cmd.Parameters.AddWithValue("@DIRECCION", If(direccion, ""))
        cmd.Parameters.AddWithValue("@NUMPC", If(NumPC, ""))
        cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
        'Insertamos los detalles
        If NuevaEntrega Then
            CodigoPreparada = sentFuncion.Maximo("CODORPREPARACION", "ORDENPREPARACION") + 1
            For i = 0 To detalles.Rows.Count - 1
                codProducto = detalles.Rows(i).Item("CodProducto")
                CantidadVendida = detalles.Rows(i).Item("CantidadVendida")
                CantidadEntregada = detalles.Rows(i).Item("CantidadEntregada")
                CantidadPreparada = detalles.Rows(i).Item("CantidadPreparada")
                CantidadAPreparar = detalles.Rows(i).Item("CantidadApreparar")
                PendienteEntregar = detalles.Rows(i).Item("PendienteEntregar")
                PendientePreparar = detalles.Rows(i).Item("PendientePreparar")
                If CantidadVendida >= (CantidadPreparada + CantidadAPreparar) - PendientePreparar And CantidadAPreparar > 0 Then
                    CantAPrep = CantidadAPreparar
                    CantAPrep = CantAPrep.Replace(".", "")
                    CantAPrep = CantAPrep.Replace(",", ".")
                    sql = ""
                    sql = "" & vbCrLf & _
                        "DECLARE @CODPREPARACION NUMERIC(9) " & vbCrLf & _
                        "SET @CODPREPARACION = (SELECT ISNULL(MAX(CODORPREPARACION),0) + 1 FROM ORDENPREPARACION) " & vbCrLf & _
                        "INSERT INTO ORDENPREPARACION (CODORPREPARACION, CODVENTA, CODPRODUCTO,CANTIDADPREPARAR, " & vbCrLf & _
                                    "CODSUCURSAL, FECHAORPREPARACION, CODUSUARIOJEFE, CODEMPRESA, " & vbCrLf & _
                                    "FECGRAJEFE, NUMORPREPARACION, DIRECCION, " & vbCrLf & _
                                    "CODCOMPROBANTE, CODSUCORDENPRE, IP) " & vbCrLf & _
                        "VALUES (@CODPREPARACION, " & codVenta & "," & codProducto & ", " & CantAPrep & ", " & vbCrLf & _
                                SucCodigo & ", @FECHA, " & codUsuario & ", " & codEmpresa & ", " & vbCrLf & _
                                "getdate(), @NUMREMISION, @DIRECCION ," & CodComprobante & ", " & CodSucPreparacion & ", @NUMPC) " & vbCrLf & _
                        "UPDATE DETPC SET ULTIMO = @NUMREMISION" & vbCrLf & _
                        "WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                        "      AND CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & CodComprobante & " " & vbCrLf & _
                        "SELECT @CODPREPARACION AS CODIGO " & vbCrLf
                    Try
                        cmd.CommandText = (sql)
                        dr = cmd.ExecuteReader
                        If dr.HasRows Then
                            dr.Read()
                            CodigoPreparada = dr("CODIGO")
                            resultado = True
                            dr.Close()
                        End If
                    Catch ex As SqlException
                        MsgBox(ex.ToString)
                        Return False
                    End Try
                End If
            Next
        End If
        If resultado = False Then
            ser.Cerrar(cnn)
            Return False
        Else
            myTrans.Commit()
            Return True
        End If
    End Function
    Public Function insertarJefe(ByVal codVenta As Long, ByVal codEmpresa As Long, ByVal SucCodigo As Long, _
                                  ByVal CodComprobante As Integer, ByVal codUsuario As Long, _
                                  ByVal fechaPreparacion As String, _
                                  ByVal detalles As DataTable, ByVal codigo_ip As String, _
                                  ByVal NuevaEntrega As Boolean, _
                                  ByVal NumeroRemision As String, _
                                  ByVal direccion As String, _
                                  ByVal NumPC As String, _
                                  ByVal CodSucPreparacion As Long) As Long

        Dim cmd As New SqlCommand
        Dim myTrans As SqlTransaction
        Dim aux As Long
        Dim CodigoPreparada As Integer, codProducto As Long
        Dim CantidadVendida, CantidadPreparada, CantidadEntregada, CantidadAPreparar, PendienteEntregar, PendientePreparar As Decimal
        Dim CantAPrep As String
        Dim resultado As Boolean = False
        Dim apr As Long = 0
        Dim version As String
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "PreparacionMercarderiaJefe")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        version = sentFuncion.Descripcion_Tabla("VERSION", "SISTEMAS", "CODSISTEMAS", "2", codEmpresa, True)
        cmd.Parameters.AddWithValue("@FECHA", " " & fechaPreparacion & " ")
        cmd.Parameters.AddWithValue("@DIRECCION", If(direccion, ""))
        cmd.Parameters.AddWithValue("@NUMPC", If(NumPC, ""))
        cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
        'Insertamos los detalles
        If NuevaEntrega Then
            CodigoPreparada = sentFuncion.Maximo("CODORPREPARACION", "ORDENPREPARACION") + 1

            Me.sql2 = ""

            For i = 0 To detalles.Rows.Count - 1
                codProducto = detalles.Rows(i).Item("CodProducto")
                CantidadVendida = detalles.Rows(i).Item("CantidadVendida")
                CantidadEntregada = detalles.Rows(i).Item("CantidadEntregada")
                CantidadPreparada = detalles.Rows(i).Item("CantidadPreparada")
                CantidadAPreparar = detalles.Rows(i).Item("CantidadApreparar")
                PendienteEntregar = detalles.Rows(i).Item("PendienteEntregar")
                PendientePreparar = detalles.Rows(i).Item("PendientePreparar")
                If CantidadVendida >= (CantidadPreparada + CantidadAPreparar) - PendientePreparar And CantidadAPreparar > 0 Then

                    apr = apr + 1
                    CantAPrep = CantidadAPreparar
                    CantAPrep = CantAPrep.Replace(".", "")
                    CantAPrep = CantAPrep.Replace(",", ".")
                    If i = 0 Or apr = 1 Then
                        sql = ""
                        sql = "declare  @EXISTE numeric(18),@NUMORDEN numeric(18), @CODPREPARACION numeric(9),@CONDICION integer,@NUMEROCOMPROBANTE varchar(20), @NUMEROCOMPROBANTE1 varchar(20), @TIMBRADO char(3) " & vbCrLf & _
                        "set @CODPREPARACION = (select isnull(max(CODORPREPARACION), 0) +1 from ORDENPREPARACION) " & vbCrLf & _
                        "set @CONDICION = 10 " & vbCrLf & _
                        "set @TIMBRADO = '' " & vbCrLf & _
                        "set @NUMORDEN = (select isnull(D.ULTIMO + 1, 1) as ULTIMO " & vbCrLf & _
                        "from DETPC D where D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                        "and D.CODSUCURSAL = " & SucCodigo & " " & vbCrLf & _
                        "and D.IP = @IP and D.CODCOMPROBANTE = " & CodComprobante & " ) " & vbCrLf & _
                        "while @CONDICION = 10   " & vbCrLf & _
                        "	begin " & vbCrLf & _
                        "      set @NUMEROCOMPROBANTE1 = rtrim(@NUMORDEN)  " & vbCrLf & _
                        "		select @EXISTE= isnull(max(CODORPREPARACION),0) from ORDENPREPARACION  " & vbCrLf & _
                        "       where NUMORPREPARACION = @NUMEROCOMPROBANTE1 " & vbCrLf & _
                        "       and CODSUCURSAL = " & SucCodigo & " " & vbCrLf & _
                        "		if @EXISTE = 0  " & vbCrLf & _
                        "			begin " & vbCrLf & _
                        "				set @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1  " & vbCrLf & _
                        "				set @CONDICION = 20  " & vbCrLf & _
                        "			end " & vbCrLf & _
                        "		else " & vbCrLf & _
                        "			begin " & vbCrLf & _
                        "				set @NUMORDEN = @NUMORDEN + 1  " & vbCrLf & _
                        "			end " & vbCrLf & _
                        "	end "
                        Me.sql2 = sql & "INSERT INTO ORDENPREPARACION (CODORPREPARACION, CODVENTA, CODPRODUCTO,CANTIDADPREPARAR, " & vbCrLf & _
                                        "CODSUCURSAL, FECHAORPREPARACION, CODUSUARIOJEFE, CODEMPRESA, " & vbCrLf & _
                                        "FECGRAJEFE, NUMORPREPARACION, DIRECCION, " & vbCrLf & _
                                        "CODCOMPROBANTE, CODSUCORDENPRE, IP,PENDIENTE,TOTAL, VERSION) " & vbCrLf & _
                            "VALUES (@CODPREPARACION, " & codVenta & "," & codProducto & ", " & CantAPrep & ", " & vbCrLf & _
                                    SucCodigo & ", @FECHA, " & codUsuario & ", " & codEmpresa & ", " & vbCrLf & _
                                    "getdate(),  @NUMORDEN, @DIRECCION ," & CodComprobante & ", " & CodSucPreparacion & ", @NUMPC," & CantAPrep & ",0,'" & version & "') " & vbCrLf & _
                            "UPDATE DETPC SET ULTIMO =  @NUMORDEN" & vbCrLf & _
                            "WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                            "      AND CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & CodComprobante & " " & vbCrLf & _
                            "SELECT @NUMORDEN AS CODIGO " & vbCrLf
                    Else
                        Me.sql2 = Me.sql2 & "INSERT INTO ORDENPREPARACION (CODORPREPARACION, CODVENTA, CODPRODUCTO,CANTIDADPREPARAR, " & vbCrLf & _
                                        "CODSUCURSAL, FECHAORPREPARACION, CODUSUARIOJEFE, CODEMPRESA, " & vbCrLf & _
                                        "FECGRAJEFE, NUMORPREPARACION, DIRECCION, " & vbCrLf & _
                                        "CODCOMPROBANTE, CODSUCORDENPRE, IP,PENDIENTE,TOTAL, VERSION) " & vbCrLf & _
                            "VALUES ((select isnull(max(CODORPREPARACION), 0) +1 from ORDENPREPARACION), " & codVenta & "," & codProducto & ", " & CantAPrep & ", " & vbCrLf & _
                                    SucCodigo & ", @FECHA, " & codUsuario & ", " & codEmpresa & ", " & vbCrLf & _
                                    "getdate(),  @NUMORDEN, @DIRECCION ," & CodComprobante & ", " & CodSucPreparacion & ", @NUMPC," & CantAPrep & ",0,'" & version & "') " & vbCrLf & _
                            "select @NUMORDEN as CODIGO "
                    End If

                End If
            Next


            Try
                cmd.CommandText = (Me.sql2)

                dr = cmd.ExecuteReader

            Catch ex As Exception
                MsgBox(ex.ToString)
                ser.Cerrar(cnn)
                Return 0
            End Try
        End If


        Try
            If dr.HasRows Then
                dr.Read()
                CodigoPreparada = dr("CODIGO")
                resultado = True
                dr.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return 0
        End Try

        auditoria.InsertarMovimiento("Carga Orden Preparacion", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, codEmpresa, True), "CODVENTA N° : " & codVenta & " ", CodigoPreparada, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", 0, codEmpresa, True), 0, 0, Now.ToShortDateString, Now.ToShortDateString, "", 0, detalles.Rows.Count, 0, 1, 0, codUsuario, codEmpresa, cmd)

        myTrans.Commit()
        ser.Cerrar(cnn)
        Return CodigoPreparada
    End Function
    Public Function insertaroRIGINAL(ByVal codVenta As Long, ByVal codEmpresa As Long, ByVal SucCodigo As Long, _
                                  ByVal CodComprobante As Integer, ByVal codUsuario As Long, _
                                  ByVal fechaPreparacion As String, _
                                  ByVal detalles As DataTable, ByVal codigo_ip As String, _
                                  ByVal NuevaEntrega As Boolean, _
                                  ByVal NumeroRemision As String, _
                                  ByVal direccion As String, _
                                  ByVal NumPC As String, _
                                  ByVal CodSucPreparacion As Long) As Boolean

        Dim cmd As New SqlCommand
        Dim myTrans As SqlTransaction
        Dim aux As Long
        Dim CodigoPreparada, codProducto As Long
        Dim CantidadVendida, CantidadPreparada, CantidadEntregada, CantidadAPreparar, PendienteEntregar, PendientePreparar As Decimal
        Dim CantAPrep As String
        Dim resultado As Boolean = False
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "PreparacionMercarderia")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        cmd.Parameters.AddWithValue("@FECHA", " " & fechaPreparacion & " ")
        cmd.Parameters.AddWithValue("@NUMREMISION", If(NumeroRemision, ""))
        cmd.Parameters.AddWithValue("@DIRECCION", If(direccion, ""))
        cmd.Parameters.AddWithValue("@NUMPC", If(NumPC, ""))
        cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
        'Insertamos los detalles
        If NuevaEntrega Then
            CodigoPreparada = sentFuncion.Maximo("CODORPREPARACION", "ORDENPREPARACION") + 1
            For i = 0 To detalles.Rows.Count - 1
                codProducto = detalles.Rows(i).Item("CodProducto")
                CantidadVendida = detalles.Rows(i).Item("CantidadVendida")
                CantidadEntregada = detalles.Rows(i).Item("CantidadEntregada")
                CantidadPreparada = detalles.Rows(i).Item("CantidadPreparada")
                CantidadAPreparar = detalles.Rows(i).Item("CantidadApreparar")
                PendienteEntregar = detalles.Rows(i).Item("PendienteEntregar")
                PendientePreparar = detalles.Rows(i).Item("PendientePreparar")
                If CantidadVendida >= (CantidadPreparada + CantidadAPreparar) - PendientePreparar And CantidadAPreparar > 0 Then
                    CantAPrep = CantidadAPreparar
                    CantAPrep = CantAPrep.Replace(".", "")
                    CantAPrep = CantAPrep.Replace(",", ".")
                    sql = ""
                    sql = "" & vbCrLf & _
                        "DECLARE @CODPREPARACION NUMERIC(9) " & vbCrLf & _
                        "SET @CODPREPARACION = (SELECT ISNULL(MAX(CODORPREPARACION),0) + 1 FROM ORDENPREPARACION) " & vbCrLf & _
                        "INSERT INTO ORDENPREPARACION (CODORPREPARACION, CODVENTA, CODPRODUCTO,CANTIDAD, " & vbCrLf & _
                                    "CODSUCURSAL, FECHAORPREPARACION, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
                                    "FECGRA, NUMORPREPARACION, DIRECCION, " & vbCrLf & _
                                    "CODCOMPROBANTE, CODSUCORDENPRE, IP) " & vbCrLf & _
                        "VALUES (@CODPREPARACION, " & codVenta & "," & codProducto & ", " & CantAPrep & ", " & vbCrLf & _
                                SucCodigo & ", @FECHA, " & codUsuario & ", " & codEmpresa & ", " & vbCrLf & _
                                "getdate(), @NUMREMISION, @DIRECCION ," & CodComprobante & ", " & CodSucPreparacion & ", @NUMPC) " & vbCrLf & _
                        "UPDATE DETPC SET ULTIMO = @NUMREMISION" & vbCrLf & _
                        "WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                        "      AND CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & CodComprobante & " " & vbCrLf & _
                        "SELECT @CODPREPARACION AS CODIGO " & vbCrLf
                    Try
                        cmd.CommandText = (sql)
                        dr = cmd.ExecuteReader
                        If dr.HasRows Then
                            dr.Read()
                            CodigoPreparada = dr("CODIGO")
                            resultado = True
                            dr.Close()
                        End If
                    Catch ex As SqlException
                        MsgBox(ex.ToString)
                        Return False
                    End Try
                End If
            Next
        End If
        If resultado = False Then
            ser.Cerrar(cnn)
            Return False
        Else
            myTrans.Commit()
            Return True
        End If
    End Function
    Public Function insertar(ByVal codVenta As Long, ByVal codEmpresa As Long, ByVal SucCodigo As Long, _
                                       ByVal CodComprobante As Integer, ByVal codUsuario As Long, _
                                       ByVal fechaPreparacion As String, _
                                       ByVal detalles As DataTable, ByVal codigo_ip As String, _
                                       ByVal NuevaEntrega As Boolean, _
                                       ByVal NumeroRemision As String, _
                                       ByVal direccion As String, _
                                       ByVal NumPC As String, _
                                       ByVal CodSucPreparacion As Long) As Boolean

        Dim cmd As New SqlCommand
        Dim myTrans As SqlTransaction
        Dim aux As Long
        Dim CodigoPreparada, codProducto As Long
        Dim CantidadVendida, CantidadPreparada, CantidadEntregada, CantidadAPreparar, PendienteEntregar, PendientePreparar As Decimal
        Dim CantAPrep As String
        Dim resultado As Boolean = False
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "PreparacionMercarderia")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        cmd.Parameters.AddWithValue("@FECHA", " " & fechaPreparacion & " ")
        cmd.Parameters.AddWithValue("@NUMREMISION", If(NumeroRemision, ""))
        cmd.Parameters.AddWithValue("@DIRECCION", If(direccion, ""))
        cmd.Parameters.AddWithValue("@NUMPC", If(NumPC, ""))
        cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
        'Insertamos los detalles
        If NuevaEntrega Then
            CodigoPreparada = sentFuncion.Maximo("CODORPREPARACION", "ORDENPREPARACION") + 1
            For i = 0 To detalles.Rows.Count - 1
                codProducto = detalles.Rows(i).Item("CodProducto")
                CantidadVendida = detalles.Rows(i).Item("CantidadVendida")
                CantidadEntregada = detalles.Rows(i).Item("CantidadEntregada")
                CantidadPreparada = detalles.Rows(i).Item("CantidadPreparada")
                CantidadAPreparar = detalles.Rows(i).Item("CantidadApreparar")
                PendienteEntregar = detalles.Rows(i).Item("PendienteEntregar")
                PendientePreparar = detalles.Rows(i).Item("PendientePreparar")
                If CantidadVendida >= (CantidadPreparada + CantidadAPreparar) - PendientePreparar And CantidadAPreparar > 0 Then
                    CantAPrep = CantidadAPreparar
                    CantAPrep = CantAPrep.Replace(".", "")
                    CantAPrep = CantAPrep.Replace(",", ".")
                    sql = ""
                    sql = "" & vbCrLf & _
                        "DECLARE @CODPREPARACION NUMERIC(9) " & vbCrLf & _
                        "SET @CODPREPARACION = (SELECT ISNULL(MAX(CODORPREPARACION),0) + 1 FROM ORDENPREPARACION) " & vbCrLf & _
                        "INSERT INTO ORDENPREPARACION (CODORPREPARACION, CODVENTA, CODPRODUCTO,CANTIDAD, " & vbCrLf & _
                                    "CODSUCURSAL, FECHAORPREPARACION, CODUSUARIODEP, CODEMPRESA, " & vbCrLf & _
                                    "FECGRADEP, NUMORPREPARACION, DIRECCION, " & vbCrLf & _
                                    "CODCOMPROBANTE, CODSUCORDENPRE, IP) " & vbCrLf & _
                        "VALUES (@CODPREPARACION, " & codVenta & "," & codProducto & ", " & CantAPrep & ", " & vbCrLf & _
                                SucCodigo & ", @FECHA, " & codUsuario & ", " & codEmpresa & ", " & vbCrLf & _
                                "getdate(), @NUMREMISION, @DIRECCION ," & CodComprobante & ", " & CodSucPreparacion & ", @NUMPC) " & vbCrLf & _
                        "UPDATE DETPC SET ULTIMO = @NUMREMISION" & vbCrLf & _
                        "WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                        "      AND CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & CodComprobante & " " & vbCrLf & _
                        "SELECT @CODPREPARACION AS CODIGO " & vbCrLf
                    Try
                        cmd.CommandText = (sql)
                        dr = cmd.ExecuteReader
                        If dr.HasRows Then
                            dr.Read()
                            CodigoPreparada = dr("CODIGO")
                            resultado = True
                            dr.Close()
                        End If
                    Catch ex As SqlException
                        MsgBox(ex.ToString)
                        ser.Cerrar(cnn)
                        Return False
                    End Try
                End If
            Next
        End If
        If resultado = False Then
            ser.Cerrar(cnn)
            Return False
        Else
            myTrans.Commit()
            ser.Cerrar(cnn)
            Return True
        End If
    End Function

    Public Function insertar2(ByVal codVenta As Long, _
                                        ByVal codEmpresa As Long, _
                                        ByVal CodComprobante As Integer, ByVal codUsuario As Long, _
                                        ByVal fechaEntrega As String, _
                                        ByVal detalles As DataTable, _
                                        ByVal codigo_ip As String, _
                                        ByVal NuevaEntrega As Boolean, _
                                        ByVal NumeroRemision As Long, _
                                        ByVal FechaTermino As String, _
                                        ByVal codVehiculo As Long, _
                                        ByVal codChofer As Long,
                                        ByVal direccion As String) As Boolean

        Dim cmd As New SqlCommand
        Dim myTrans As SqlTransaction
        Dim CodigoEntrega As String
        Dim i As Integer
        Dim codProducto As Long
        Dim Cantidad As String
        Dim CantidadEntregada As Decimal
        Dim TotalEntrega As Decimal
        Dim CantidadVendida As Decimal
        Dim resultado As Boolean = False
        Dim codsucursal As Integer
        Dim DiasCredito, CodVehiculoPreparacion, codChoferPreparacion As String
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EntregaMercaderia")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        b = Format(Now(), "dd/MM/yyyy")
        b = Date.Parse(Now(), formato)
        strFecha = b
        'MODIFICADO
        If CodComprobante = 0 Then
            fechaEntrega = Now().ToShortDateString
            FechaTermino = Now().ToShortDateString
            CodVehiculoPreparacion = "NULL"
            codChoferPreparacion = "NULL"
            DiasCredito = "NULL"
        Else
            CodVehiculoPreparacion = codVehiculo
            codChoferPreparacion = codChofer
            DiasCredito = "NULL"
        End If
        cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
        cmd.Parameters.AddWithValue("@FECHAENTREGA", " " & fechaEntrega & " ")
        cmd.Parameters.AddWithValue("@FECHATERMINO", If(FechaTermino, ""))
        cmd.Parameters.AddWithValue("@DIRECCION", If(direccion, ""))
        If NuevaEntrega Then
            CodigoEntrega = sentFuncion.Maximo("CODENTREGA", "VENTASENTREGA") + 1
            For i = 0 To detalles.Rows.Count - 1
                codProducto = detalles.Rows(i).Item("CodProducto")
                CantidadEntregada = detalles.Rows(i).Item("CantidadEntregada")
                Cantidad = detalles.Rows(i).Item("CantidadEntregada")
                TotalEntrega = detalles.Rows(i).Item("TotalEntrega")
                CantidadVendida = detalles.Rows(i).Item("CantidadVentas")
                codsucursal = detalles.Rows(i).Item("Sucursal")
                If CantidadVendida >= (CantidadEntregada + TotalEntrega) And CantidadEntregada > 0 Then
                    Cantidad = Cantidad.Replace(".", "")
                    Cantidad = Cantidad.Replace(",", ".")
                    sql = ""
                    sql = "" & _
                           "DECLARE @NUMERO NUMERIC(18), " & vbCrLf & _
                           "@codEntrega NUMERIC(9) " & vbCrLf & _
                           "SET @codEntrega = (SELECT ISNULL(MAX(codEntrega),0)+1 FROM VENTASENTREGA) " & vbCrLf & _
                           "SET @NUMERO = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO " & vbCrLf & _
                                            "FROM DETPC D " & vbCrLf & _
                                            "WHERE D.CODEMPRESA = " & codEmpresa & " AND D.CODSUCURSAL = " & codsucursal & " " & vbCrLf & _
                                            "AND D.IP = @IP AND D.CODCOMPROBANTE = " & CodComprobante & " ) " & vbCrLf & _
                           "INSERT INTO VENTASENTREGA (CODENTREGA, CODVENTA, CODPRODUCTO,CANTIDAD, " & vbCrLf & _
                           "CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
                           "FECGRA, NUMREMISION, FECHATERMINO, CODVEHICULO, CODCHOFER, OBSERVACION,CODCOMPROBANTE)  " & _
               "VALUES (@codEntrega, " & codVenta & "," & codProducto & ", " & Cantidad & ", " & vbCrLf & _
                       codsucursal & ", @FECHAENTREGA,  " & codUsuario & "," & codEmpresa & ", ' " & strFecha & " ', " & vbCrLf & _
                       NumeroRemision & ", @FECHATERMINO, " & CodVehiculoPreparacion & ", " & codChoferPreparacion & ", @DIRECCION ,NULL) " & _
               "UPDATE DETPC SET ULTIMO =  " & NumeroRemision & " WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " AND CODSUCURSAL = " & codsucursal & " AND CODCOMPROBANTE = " & CodComprobante & " SELECT @codEntrega AS CODIGO "
                    Try
                        cmd.CommandText = (sql)
                        dr = cmd.ExecuteReader
                        If dr.HasRows Then
                            dr.Read()
                            CodigoEntrega = dr("CODIGO")
                            resultado = True
                            dr.Close()
                        End If

                    Catch ex As SqlException
                        MsgBox(ex.ToString)
                        Return False
                    End Try
                End If
            Next
        End If
        If resultado = False Then
            ser.Cerrar(cnn)
            Return False
        Else
            myTrans.Commit()
            Return True
        End If
    End Function
    Public Function Eliminar(ByVal CodVenta As String, ByVal CodProducto As String, _
                             ByVal TIPO As Integer, ByVal codEmpresa As Long, _
                             ByVal codUsuario As Long, _
                             Optional ByVal CodEntrega As Long = 0, _
                             Optional ByVal numOrden As String = "", _
                             Optional ByVal CodSucursal As String = "") As Boolean
        cnn = ser.Abrir
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarOrden")
        cmd = New SqlCommand
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@CODVENTA", If(CodVenta, ""))
        cmd.Parameters.AddWithValue("@NUMORDEN", If(numOrden, ""))
        sql = ""
        Try
            Select Case TIPO
                Case 1
                    sql = "DELETE FROM ORDENPREPARACION  WHERE CODVENTA = @CODVENTA AND CODEMPRESA = " & codEmpresa & " AND NUMORPREPARACION = @NUMORDEN"
                Case 2
                Case 3
            End Select
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            auditoria.InsertarMovimiento("Eliminar Orden Preparacion", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", If(CodSucursal = "", "7", CodSucursal), codEmpresa, True), "CODVENTA N° : " & CodVenta & " ", numOrden, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", 0, codEmpresa, True), 0, 0, Now.ToShortDateString, Now.ToShortDateString, " ", 0, 0, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
        Catch ex As SqlException
            myTrans.Rollback("EliminarOrden")
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
        Return True
    End Function
    Public Function EliminarRemisión(ByVal TIPO As Integer, ByVal codEmpresa As Long, Optional ByVal numRemision As String = "", Optional ByVal CodSucursal As String = "", Optional ByVal CodComprobante As String = "", Optional ByVal fechaRemision As String = "") As Boolean
        cnn = ser.Abrir
        sql = ""
        Try
            Select Case TIPO
                Case 1
                Case 2
                Case 3
                Case 4
                    sql = "DELETE FROM  VENTASENTREGA  WHERE CODEMPRESA = " & codEmpresa & " AND NUMREMISION =@NUMREMISION AND CODSUCURSAL= @CODSUCURSAL AND CODCOMPROBANTE = @CODCOMPROBANTE AND FECHAENTREGA = @FECHAREMISION "
            End Select
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@NUMREMISION", If(numRemision, ""))
            cmd.Parameters.AddWithValue("@CODSUCURSAL", If(CodSucursal, ""))
            cmd.Parameters.AddWithValue("@CODCOMPROBANTE", If(CodComprobante, ""))
            cmd.Parameters.AddWithValue("@FECHAREMISION", If(fechaRemision, ""))
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
        Return True
    End Function
    Public Function Modificar(ByVal codventa As Long, ByVal NROorden As String, ByVal detalles As DataTable, ByVal codUsuario As Long, ByVal tipo As Long, ByVal codEmpresa As Long, ByVal SucCodigo As Long) As Boolean
        Dim cmd As New SqlCommand
        Dim fila As Integer
        Dim cod As String
        Dim version As String
        Dim contModi As Integer = 0
        Dim CodEntrega As Integer
        Dim CantidadApreparar As String
        Dim CantidadTotal As String
        Dim Cantidad As String
        Dim ULCantidad As String
        Dim ULCantPreparadaJefe As String
        Dim pendiente As String
        Dim cantModificado As Integer = 0
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarOrden")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        cmd.Parameters.AddWithValue("@NROORDEN", If(NROorden, ""))
        version = sentFuncion.Descripcion_Tabla("VERSION", "SISTEMAS", "CODSISTEMAS", "2", codEmpresa, True)

        For fila = 0 To detalles.Rows.Count - 1
            cod = detalles.Rows(fila).Item("CodProducto")
            CodEntrega = detalles.Rows(fila).Item("CodUsuario")
            CantidadApreparar = detalles.Rows(fila).Item("CantidadApreparar")
            CantidadApreparar = CantidadApreparar.Replace(".", "")
            CantidadApreparar = CantidadApreparar.Replace(",", ".")
            Cantidad = detalles.Rows(fila).Item("Cantidad")
            Cantidad = Cantidad.Replace(".", "")
            Cantidad = Cantidad.Replace(",", ".")
            ULCantidad = detalles.Rows(fila).Item("ULCantidad")
            ULCantidad = ULCantidad.Replace(".", "")
            ULCantidad = ULCantidad.Replace(",", ".")
            CantidadTotal = detalles.Rows(fila).Item("CanTotalPrep")
            CantidadTotal = CantidadTotal.Replace(".", "")
            CantidadTotal = CantidadTotal.Replace(",", ".")
            pendiente = detalles.Rows(fila).Item("pendiente")
            pendiente = pendiente.Replace(".", "")
            pendiente = pendiente.Replace(",", ".")
            If pendiente <> "0" Then
                cantModificado = 1
            End If

            If CantidadApreparar = "0" Then
                If pendiente = 0 Then
                    sql = ""
                    sql = "UPDATE ORDENPREPARACION SET ULCANTIDAD = " & ULCantidad &
                                                    "WHERE CODVENTA = " & codventa & " AND NUMORPREPARACION = @NROORDEN AND CODPRODUCTO = " & cod & "" & ""
                    cmd.CommandText = (sql)
                    cmd.ExecuteNonQuery()
                End If
            Else
                If CantidadApreparar > 0 Then
                    sql = ""
                    'original
                    sql = "UPDATE ORDENPREPARACION SET ULCANTIDAD = " & ULCantidad & ",CANTIDAD = " & Cantidad & ",TOTAL = " & CantidadTotal & ",CODENTREGA = 0, PENDIENTE = " & pendiente & ", CODUSUARIODEP = " & codUsuario & ",FECGRADEP=GETDATE() WHERE CODVENTA = " & codventa & " AND NUMORPREPARACION = @NROORDEN AND CODPRODUCTO = " & cod & "" & ""
                    cmd.CommandText = (sql)
                    cmd.ExecuteNonQuery()
                    contModi = contModi + 1
                Else
                    If CantidadApreparar = "-0" Then
                        sql = ""
                        'original
                        sql = "UPDATE ORDENPREPARACION SET ULCANTIDAD = " & ULCantidad & ",CANTIDAD = " & Cantidad & ",TOTAL = " & CantidadTotal & ",CODENTREGA = 0, PENDIENTE = " & pendiente & ", CODUSUARIODEP = " & codUsuario & ",FECGRADEP=GETDATE() WHERE CODVENTA = " & codventa & " AND NUMORPREPARACION = @NROORDEN AND CODPRODUCTO = " & cod & "" & ""
                        cmd.CommandText = (sql)
                        cmd.ExecuteNonQuery()
                        contModi = contModi + 1
                    Else
                        If CantidadApreparar < 0 Then
                            CantidadApreparar = (CDbl(CantidadTotal) - CDbl(CantidadApreparar))
                            sql = ""

                            sql = "UPDATE ORDENPREPARACION SET  ULCANTIDAD = " & ULCantidad & ",CANTIDAD = " & Cantidad & ",TOTAL = " & CantidadTotal & ",CODENTREGA = 0, PENDIENTE = " & pendiente & ", CODUSUARIODEP = " & codUsuario & ",FECGRADEP=GETDATE() WHERE CODVENTA = " & codventa & " AND NUMORPREPARACION = @NROORDEN AND CODPRODUCTO = " & cod & "" & ""
                            cmd.CommandText = (sql)
                            cmd.ExecuteNonQuery()
                            contModi = contModi + 1
                        End If
                    End If
                End If
            End If
            sql = ""
            sql = "UPDATE ORDENPREPARACION SET VERSIONDEP = '" & version & "'WHERE CODVENTA = " & codventa & " AND NUMORPREPARACION = @NROORDEN AND CODPRODUCTO = " & cod & "" & ""
            cmd.CommandText = (sql)
            cmd.ExecuteNonQuery()
        Next
        Dim tipoOrdenPrep As String = ""
        If tipo = 0 Then
            tipoOrdenPrep = "Modificacion Carga"
        Else
            tipoOrdenPrep = "Modificacion Especial"
        End If
        If contModi > 0 Then
            auditoria.InsertarMovimiento("Modificacion Orden Preparacion", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, codEmpresa, True), "CODVENTA N° : " & codventa & " ", NROorden, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", 0, codEmpresa, True), 0, 0, Now.ToShortDateString, Now.ToShortDateString, "TIPO : " & tipoOrdenPrep & " ", contModi, detalles.Rows.Count, 0, 1, 0, codUsuario, codEmpresa, cmd)
        End If

        myTrans.Commit()
        If contModi > 0 Then
            Return True
        Else
            Return False
        End If


    End Function
    Public Function Modificaral18032019(ByVal codventa As Long, ByVal NROorden As String, ByVal detalles As DataTable, ByVal codUsuario As Long, ByVal tipo As Long, ByVal codEmpresa As Long, ByVal SucCodigo As Long) As Boolean
        Dim cmd As New SqlCommand
        Dim fila As Integer
        Dim cod As String
        Dim contModi As Integer = 0
        Dim CodEntrega As Integer
        Dim CantidadApreparar As String
        Dim Cantidad As String
        Dim pendiente As String
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarOrden")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        cmd.Parameters.AddWithValue("@NROORDEN", If(NROorden, ""))
        For fila = 0 To detalles.Rows.Count - 1
            cod = detalles.Rows(fila).Item("CodProducto")
            CodEntrega = detalles.Rows(fila).Item("CodUsuario")
            CantidadApreparar = detalles.Rows(fila).Item("CantidadApreparar")
            CantidadApreparar = CantidadApreparar.Replace(".", "")
            CantidadApreparar = CantidadApreparar.Replace(",", ".")
            Cantidad = detalles.Rows(fila).Item("CanTotalPrep")
            Cantidad = Cantidad.Replace(".", "")
            Cantidad = Cantidad.Replace(",", ".")
            If CantidadApreparar = "0" Then
            Else
                If CantidadApreparar > 0 Then
                    sql = ""
                    'original
                    sql = "UPDATE ORDENPREPARACION SET CANTIDAD = " & Cantidad & ", CODUSUARIODEP = " & codUsuario & ",FECGRADEP=GETDATE() WHERE CODVENTA = " & codventa & " AND NUMORPREPARACION = @NROORDEN AND CODPRODUCTO = " & cod & "" & ""
                    cmd.CommandText = (sql)
                    cmd.ExecuteNonQuery()
                    contModi = contModi + 1
                Else
                    If CantidadApreparar = "-0" Then
                        sql = ""
                        'original
                        sql = "UPDATE ORDENPREPARACION SET CANTIDAD = 0, CODUSUARIODEP = " & codUsuario & ",FECGRADEP=GETDATE() WHERE CODVENTA = " & codventa & " AND NUMORPREPARACION = @NROORDEN AND CODPRODUCTO = " & cod & "" & ""
                        cmd.CommandText = (sql)
                        cmd.ExecuteNonQuery()
                        contModi = contModi + 1
                    Else
                        If CantidadApreparar < 0 Then
                            CantidadApreparar = CDbl(Cantidad) - CDbl(CantidadApreparar)
                            sql = ""

                            sql = "UPDATE ORDENPREPARACION SET CANTIDAD = " & Cantidad & ", CODUSUARIODEP = " & codUsuario & ",FECGRADEP=GETDATE() WHERE CODVENTA = " & codventa & " AND NUMORPREPARACION = @NROORDEN AND CODPRODUCTO = " & cod & "" & ""
                            cmd.CommandText = (sql)
                            cmd.ExecuteNonQuery()
                            contModi = contModi + 1
                        End If
                    End If
                End If
            End If

        Next
        Dim tipoOrdenPrep As String = ""
        If tipo = 0 Then
            tipoOrdenPrep = "Modificacion Carga"
        Else
            tipoOrdenPrep = "Modificacion Especial"
        End If
        If contModi > 0 Then
            auditoria.InsertarMovimiento("Modificacion Orden Preparacion", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, codEmpresa, True), "CODVENTA N° : " & codventa & " ", NROorden, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", 0, codEmpresa, True), 0, 0, Now.ToShortDateString, Now.ToShortDateString, "TIPO : " & tipoOrdenPrep & " ", contModi, detalles.Rows.Count, 0, 1, 0, codUsuario, codEmpresa, cmd)
        End If

        myTrans.Commit()
        If contModi > 0 Then
            Return True
        Else
            Return False
        End If


    End Function
    Public Function Modificaral27022019(ByVal codventa As Long, ByVal NROorden As String, ByVal detalles As DataTable, ByVal codUsuario As Long, ByVal tipo As Long) As Boolean
        Dim cmd As New SqlCommand
        Dim fila As Integer
        Dim cod As String
        Dim CodEntrega As Long
        Dim CantidadApreparar As String
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarOrden")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        cmd.Parameters.AddWithValue("@NROORDEN", If(NROorden, ""))
        For fila = 0 To detalles.Rows.Count - 1
            cod = detalles.Rows(fila).Item("CodProducto")
            CodEntrega = detalles.Rows(fila).Item("CodUsuario")
            CantidadApreparar = detalles.Rows(fila).Item("CantidadApreparar")
            CantidadApreparar = CantidadApreparar.Replace(".", "")
            CantidadApreparar = CantidadApreparar.Replace(",", ".")
            If tipo = 0 Then
                If CantidadApreparar > 0 And CodEntrega = 0 Then
                    sql = ""
                    sql = "UPDATE ORDENPREPARACION SET CANTIDAD = " & CantidadApreparar & ", CODUSUARIODEP = " & codUsuario & ",FECGRADEP=GETDATE() WHERE CODVENTA = " & codventa & " AND CODUSUARIODEP IS NULL AND NUMORPREPARACION = @NROORDEN AND CODPRODUCTO = " & cod & "" & ""
                    cmd.CommandText = (sql)
                    cmd.ExecuteNonQuery()
                Else


                    sql = ""
                    sql = "UPDATE ORDENPREPARACION SET CANTIDAD = " & CantidadApreparar & ", CODUSUARIODEP = " & codUsuario & ",FECGRADEP=GETDATE() WHERE CODVENTA = " & codventa & "  AND NUMORPREPARACION = @NROORDEN AND CODPRODUCTO = " & cod & "" & ""
                    cmd.CommandText = (sql)
                    cmd.ExecuteNonQuery()
                End If
            Else
                If CodEntrega = codUsuario Then
                    sql = ""
                    sql = "UPDATE ORDENPREPARACION SET CANTIDAD = " & CantidadApreparar & ", CODUSUARIODEP = " & codUsuario & ",FECGRADEP=GETDATE() WHERE CODVENTA = " & codventa & "  AND NUMORPREPARACION = @NROORDEN AND CODPRODUCTO = " & cod & "" & ""
                    cmd.CommandText = (sql)
                    cmd.ExecuteNonQuery()
                ElseIf tipo = 1 Then
                    sql = ""
                    sql = "UPDATE ORDENPREPARACION SET CANTIDAD = " & CantidadApreparar & ", CODUSUARIODEP = " & codUsuario & ",FECGRADEP=GETDATE() WHERE CODVENTA = " & codventa & "  AND NUMORPREPARACION = @NROORDEN AND CODPRODUCTO = " & cod & "" & ""
                    cmd.CommandText = (sql)
                    cmd.ExecuteNonQuery()
                End If
            End If


        Next
        myTrans.Commit()
        Return True


    End Function
    Public Function ModificarOriginal(ByVal codventa As Long, _
                                        ByVal detalles As DataTable, ByVal codUsuario As Long) As Boolean
        Dim cmd As SqlCommand
        Dim myTrans As SqlTransaction
        Dim fila1 As Integer
        Dim codigo As String
        Dim entrega As String
        Dim fila2 As Integer
        Dim Cantidad As String
        Dim fila3 As Integer
        Dim entregada As String
        Dim Agregar As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        cmd = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EntragaMercaderia")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        b = Date.Parse(Now(), formato)
        strFecha = b
        fila1 = 0
        While fila1 <= detalles.Rows.Count - 1
            codigo = detalles.Rows(fila1).Item("Codigo")
            entrega = detalles.Rows(fila1).Item("CodEntrega")
            If entrega = "0" Then
                entrega = max.MaximoMas1("CODENTREGA", "VENTASENTREGA", cnn)
                fila2 = 0
                While fila2 <= detalles.Rows.Count - 1
                    Cantidad = detalles.Rows(fila2).Item("cantidad")
                    Cantidad = Cantidad.Replace(".", "")
                    Cantidad = Cantidad.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO VENTASENTREGAS (CODPRODUCTO, CODENTREGA, CANTIDAD) " & _
                                                "VALUES (" & detalles.Rows(fila2).Item("Codproducto") & ", " & entrega & ", " & "" & Cantidad & ") "
                    cmd.CommandText = (sql)
                    cmd.ExecuteNonQuery()
                    fila2 = fila2 + 1
                End While
            Else
                fila3 = 0
                While fila3 <= detalles.Rows.Count - 1
                    entregada = detalles.Rows(fila3).Item("CantidadEntregada")
                    entregada = entregada.Replace(".", "")
                    entregada = entregada.Replace(",", ".")

                    sql = ""
                    sql = "UPDATE VENTASENTREGA SET CANTIDAD = " & entregada & " WHERE CODVENTA = " & codventa & _
                                                                             " AND CODPRODUCTO = " & detalles.Rows(fila3).Item("Codproducto") & ""
                    cmd.CommandText = (sql)
                    cmd.ExecuteNonQuery()
                    fila3 = fila3 + 1
                End While
            End If
            myTrans.Commit()
            ser.Cerrar(cnn)
            Agregar = True
            Exit While
        End While
        Return Agregar
    End Function
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataSet
        ser = New BD.ABD
        cnn = New SqlConnection()
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT OPR.CODVENTA, OPR.NUMORPREPARACION,REPLICATE('0',20-LEN(OPR.NUMORPREPARACION))+LTRIM(RTRIM(OPR.NUMORPREPARACION)) AS NUMORPREPARACIONORDEN FROM ORDENPREPARACION OPR WHERE " & vbCrLf & _
                "OPR.CODEMPRESA = " & codigo_empresa & " GROUP BY CODVENTA, NUMORPREPARACION ORDER BY 3"
        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
            ser.Cerrar(cnn)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            da.Dispose()
        End Try
        Return ds
    End Function
    Public Function DsDetallesVenta(ByVal codigo_empresa As Long, ByVal CodVenta As Long, ByVal CodPRoducto As Long) As DataSet
        cnn = New SqlConnection()
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT OPR.CODVENTA FROM ORDENPREPARACION OPR WHERE OPR.CODEMPRESA = " & codigo_empresa & "  GROUP BY OPR.CODVENTA"
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function
    Public Function DsRecorrerDetalle2(ByVal codigo_venta As Long, ByVal numero_orden As String) As DataTable
        cnn = New SqlConnection()
        cnn = ser.Abrir
        dtDetalle.Rows.Clear()
        sql = ""
        sql = "" & vbCrLf & _
        "SELECT VD.CODVENTA, VD.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & vbCrLf & _
        "		ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, isnull(v.direnvio,'') as DIRENVIO, " & vbCrLf & _
        "		isnull(VD.CANTIDADVENTA, 0) as CANTIDADVENTA, " & vbCrLf & _
        "       isnull((select SUM(EM.CANTIDAD) AS CANTI  from VENTASENTREGA EM " & vbCrLf & _
        "        	where EM.CODVENTA = VD.CODVENTA	and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGA, " & vbCrLf & _
        "       isnull(VD.CANTIDADVENTA, 0) - " & vbCrLf & _
        "       isnull((select SUM(EM.CANTIDAD) AS CANTI  from VENTASENTREGA EM " & vbCrLf & _
        "           	where EM.CODVENTA = VD.CODVENTA	and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as PENDIENTEENTREGAR, " & vbCrLf & _
        "       isnull((Select SUM(ORP.CANTIDAD) AS CANTI  from ORDENPREPARACION ORP " & vbCrLf & _
        "        	    where ORP.CODVENTA = V.CODVENTA	and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADPREPARADA, " & vbCrLf & _
        "       isnull((Select MAX(ORP.CODORPREPARACION) AS COD  from ORDENPREPARACION ORP " & vbCrLf & _
        "       	where ORP.CODVENTA = V.CODVENTA), 0) as CODPREPARADA, " & vbCrLf & _
        "       isnull(VD.CANTIDADVENTA, 0) - " & vbCrLf & _
        "       isnull((Select SUM(ORP.CANTIDAD) AS CANTI  from ORDENPREPARACION ORP " & vbCrLf & _
        "        	    where ORP.CODVENTA = V.CODVENTA	and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as PENDIENTEPREPARAR, " & vbCrLf & _
        "		isnull(VD.CANTIDADVENTA, 0) - " & vbCrLf & _
        "       isnull((Select SUM(ORP.CANTIDAD) AS CANTI  from ORDENPREPARACION ORP " & vbCrLf & _
        "       	    where ORP.CODVENTA = V.CODVENTA	and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADAPREPARAR, " & vbCrLf & _
        "       isnull((Select MAX(convert(varchar(10), ORP.FECHAORPREPARACION, 101)) AS FEC  from ORDENPREPARACION ORP " & vbCrLf & _
        "        	where ORP.CODVENTA = V.CODVENTA and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as FECHAPREPARADA, " & vbCrLf & _
        "       isnull((select MAX(S.NUMSUCURSAL) from SUCURSAL S inner join ORDENPREPARACION OPR " & vbCrLf & _
        "               on S.CODSUCURSAL = OPR.CODSUCORDENPRE where OPR.CODVENTA = V.CODVENTA " & vbCrLf & _
        "               and OPR.CODPRODUCTO = VD.CODPRODUCTO), 'S/D') as DEPOSITO " & vbCrLf & _
        "FROM VENTAS V INNER JOIN VENTASDETALLE VD ON V.CODVENTA = VD.CODVENTA " & vbCrLf & _
        "      	  INNER JOIN PRODUCTOS P ON VD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
        "WHERE V.CODVENTA = " & codigo_venta & vbCrLf & _
        "ORDER BY VD.LINEANUMERO " & vbCrLf
        Try
            cmd.CommandText = (sql)
            cmd.Connection = cnn
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDetalle)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dtDetalle
    End Function
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        ser = New BD.ABD
        cnn = New SqlConnection()
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""

        sql = "" & vbCrLf & _
            "select  0 as NUMORDENPREPARAR, " & vbCrLf & _
            "		V.CODVENTA as CODVENTA, " & vbCrLf & _
            "		V.NUMVENTA as NUMVENTA, " & vbCrLf & _
            "		isnull(convert(varchar(10), V.FECHAVENTA, 103),'') as FECHAVENTA, " & vbCrLf & _
            "		TOR.CODCOMPROBANTE as CODCOMPROBANTEORDEN, " & vbCrLf & _
            "		TOR.NUMTIPOCOMPRO as NUMTIPOCOMPROBANTEORDEN, " & vbCrLf & _
            "		TOR.DESCOMPROBANTE as DESCOMPROBANTEORDEN, " & vbCrLf & _
            "       SO.CODSUCURSAL as CODSUCORDEN, " & vbCrLf & _
            "		SO.NUMSUCURSAL as NUMSUCORDEN, " & vbCrLf & _
            "		SO.DESSUCURSAL as DESSUCORDEN, " & vbCrLf & _
            "       C.CODCLIENTE as CODCLIENTE, " & vbCrLf & _
            "		C.NUMCLIENTE as NUMCLIENTE,	 " & vbCrLf & _
            "		LTRIM(RTRIM(C.NOMBRE) + ' ' + RTRIM(C.APELLIDO)) as CLIENTE, " & vbCrLf & _
            "       VE.CODVENDEDOR as CODVENDEDOR, " & vbCrLf & _
            "		VE.NUMVENDEDOR as NUMVENDEDOR, " & vbCrLf & _
            "		VE.DESVENDEDOR as DESVENDEDOR, " & vbCrLf & _
            "		V.DIRENVIO as DIRECCION, " & vbCrLf & _
            "		0 as CODCOMPROBANTEPREPARAR, " & vbCrLf & _
            "       '' as NUMTIPOCOMPROBANTEPREPARAR, " & vbCrLf & _
            "       '' as DESCOMPROBANTEPREPARAR, " & vbCrLf & _
            "       '' as FECHAORDENPREPARAR, " & vbCrLf & _
            "       0 as CODSUCPREPARAR, " & vbCrLf & _
            "       '' as NUMSUCPREPARAR, " & vbCrLf & _
            "       '' as DESSUCPREPARAR " & vbCrLf & _
            "from VENTAS V " & vbCrLf & _
            "	 inner join VENTASDETALLE VD on V.CODVENTA = VD.CODVENTA  " & vbCrLf & _
            "    inner join CLIENTES C on V.CODCLIENTE = C.CODCLIENTE  " & vbCrLf & _
            "    inner join TIPOCOMPROBANTE TOR on V.CODCOMPROBANTE = TOR.CODCOMPROBANTE " & vbCrLf & _
            "    inner join SUCURSAL SO on V.CODSUCURSAL = SO.CODSUCURSAL " & vbCrLf & _
            "    inner join VENDEDOR VE on V.CODVENDEDOR = VE.CODVENDEDOR " & vbCrLf & _
            "where V.CODVENTA =" & codigo_de_busqueda & "  AND V.CODEMPRESA = " & codigo_empresa & vbCrLf

        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function
    Public Function DsRecorrerDescripcion_OPR(ByVal codigoVenta As String, ByVal numeroOrden As String, ByVal codigo_empresa As Long) As DataSet

        ser = New BD.ABD
        cnn = New SqlConnection()
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = "" & vbCrLf & _
        "select distinct(isnull(OPR.NUMORPREPARACION , 0)) as NUMORDENPREPARAR,CODORPREPARACION, " & vbCrLf & _
        "	V.CODVENTA as CODVENTA, " & vbCrLf & _
        "	V.NUMVENTA as NUMVENTA, " & vbCrLf & _
        "	isnull(convert(varchar(10), V.FECHAVENTA, 103),'') as FECHAVENTA, " & vbCrLf & _
        "	TOR.CODCOMPROBANTE as CODCOMPROBANTEORDEN, " & vbCrLf & _
        "	TOR.NUMTIPOCOMPRO as NUMTIPOCOMPROBANTEORDEN, " & vbCrLf & _
        "	TOR.DESCOMPROBANTE as DESCOMPROBANTEORDEN, " & vbCrLf & _
        "   SO.CODSUCURSAL as CODSUCORDEN, " & vbCrLf & _
        "	SO.NUMSUCURSAL as NUMSUCORDEN, " & vbCrLf & _
        "	SO.DESSUCURSAL as DESSUCORDEN, " & vbCrLf & _
        "   C.CODCLIENTE as CODCLIENTE, " & vbCrLf & _
        "	C.NUMCLIENTE as NUMCLIENTE,	" & vbCrLf & _
        "	LTRIM(RTRIM(C.NOMBRE) + ' ' + RTRIM(C.APELLIDO)) as CLIENTE, " & vbCrLf & _
        "   VE.CODVENDEDOR as CODVENDEDOR, " & vbCrLf & _
        "	VE.NUMVENDEDOR as NUMVENDEDOR, " & vbCrLf & _
        "	VE.DESVENDEDOR as DESVENDEDOR, " & vbCrLf & _
        "	V.DIRENVIO as DIRECCION, " & vbCrLf & _
        "	isnull(TPR.CODCOMPROBANTE, 0) as CODCOMPROBANTEPREPARAR, " & vbCrLf & _
        "	isnull(TPR.NUMTIPOCOMPRO, '') as NUMTIPOCOMPROBANTEPREPARAR, " & vbCrLf & _
        "	isnull(TPR.DESCOMPROBANTE, '') as DESCOMPROBANTEPREPARAR, " & vbCrLf & _
        "	isnull(convert(varchar(10), OPR.FECHAORPREPARACION, 103),'') as FECHAORDENPREPARAR, " & vbCrLf & _
        "   isnull(SP.CODSUCURSAL, 0) as CODSUCPREPARAR, " & vbCrLf & _
        "	isnull(SP.NUMSUCURSAL,'') as NUMSUCPREPARAR, " & vbCrLf & _
        "	isnull(SP.DESSUCURSAL,'') as DESSUCPREPARAR, " & vbCrLf & _
        "   isnull(rtrim(PC.IP), '') as IP,ISNULL(OPR.CODUSUARIOJEFE,0) AS CODUSUARIOJEFE,ISNULL(OPR.CODUSUARIODEP,0) AS CODUSUARIODEP, " & vbCrLf & _
        "	isnull(rtrim(PC.NOMBRE) + ' ' + rtrim(PC.DESCRIPCION), '') as DESCRIPCIONPC	" & vbCrLf & _
        "   from VENTAS V " & vbCrLf & _
        "	inner join VENTASDETALLE VD on V.CODVENTA = VD.CODVENTA " & vbCrLf & _
        "	inner join ORDENPREPARACION OPR on V.CODVENTA = OPR.CODVENTA and VD.CODPRODUCTO = OPR.CODPRODUCTO " & vbCrLf & _
        "   inner join CLIENTES C on V.CODCLIENTE = C.CODCLIENTE " & vbCrLf & _
        "   inner join TIPOCOMPROBANTE TPR on OPR.CODCOMPROBANTE = TPR.CODCOMPROBANTE " & vbCrLf & _
        "   inner join TIPOCOMPROBANTE TOR on V.CODCOMPROBANTE = TOR.CODCOMPROBANTE " & vbCrLf & _
        "   inner join SUCURSAL SO on V.CODSUCURSAL = SO.CODSUCURSAL " & vbCrLf & _
        "   inner join SUCURSAL SP on OPR.CODSUCORDENPRE = SP.CODSUCURSAL " & vbCrLf & _
        "   inner join VENDEDOR VE on V.CODVENDEDOR = VE.CODVENDEDOR " & vbCrLf & _
        "    INNER JOIN USUARIO U ON U.CODUSUARIO=OPR.CODUSUARIOJEFE " & vbCrLf & _
        "   inner join PC on PC.CODSUCURSAL = SP.CODSUCURSAL and PC.IP = OPR.IP " & vbCrLf & _
        "where V.CODEMPRESA = " & codigo_empresa & vbCrLf & _
        "   AND V.CODVENTA =@CODVENTA AND OPR.NUMORPREPARACION = @NUMORDEN" & vbCrLf

        da = New SqlClient.SqlDataAdapter(sql, cnn)
        da.SelectCommand.Parameters.AddWithValue("@CODVENTA", If(codigoVenta, ""))
        da.SelectCommand.Parameters.AddWithValue("@NUMORDEN", If(numeroOrden, ""))
        ds = New DataSet
        Try
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function
    'Devuelve los detalles de una orden de preparacion
    Public Function drDetalleVentasOriAL20032019(ByVal codigo_venta As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "" & vbCrLf & _
        "SELECT VD.CODVENTA, VD.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & vbCrLf & _
        "       isnull((Select MAX(ORP.CODUSUARIOJEFE) AS CANTI  from ORDENPREPARACION ORP " & vbCrLf & _
        "        	    where ORP.CODVENTA = V.CODVENTA	and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODUSUARIOJEFE, " & vbCrLf & _
        "       isnull((Select MAX(ORP.CODUSUARIODEP) AS CANTI  from ORDENPREPARACION ORP " & vbCrLf & _
        "        	    where ORP.CODVENTA = V.CODVENTA	and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODUSUARIODEP, " & vbCrLf & _
        "		ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, isnull(v.direnvio,'') as DIRENVIO, " & vbCrLf & _
        "		isnull(VD.CANTIDADVENTA, 0) as CANTIDADVENTA, " & vbCrLf & _
        "       isnull((select SUM(EM.CANTIDAD) AS CANTI  from VENTASENTREGA EM " & vbCrLf & _
        "        		where EM.CODVENTA = VD.CODVENTA	and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGA, " & vbCrLf & _
        "       isnull(VD.CANTIDADVENTA, 0) - " & vbCrLf & _
        "       isnull((select SUM(EM.CANTIDAD) AS CANTI  from VENTASENTREGA EM " & vbCrLf & _
        "           	where EM.CODVENTA = VD.CODVENTA	and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as PENDIENTEENTREGAR, " & vbCrLf & _
        "       isnull((Select SUM(ORP.CANTIDAD) AS CANTI  from ORDENPREPARACION ORP " & vbCrLf & _
        "        	    where ORP.CODVENTA = V.CODVENTA	and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADPREPARADA, " & vbCrLf & _
        "       isnull((Select MAX(ORP.CODORPREPARACION) AS COD  from ORDENPREPARACION ORP " & vbCrLf & _
        "       		where ORP.CODVENTA = V.CODVENTA), 0) as CODPREPARADA, " & vbCrLf & _
        "       isnull(VD.CANTIDADVENTA, 0) - " & vbCrLf & _
        "       isnull((Select SUM(ORP.CANTIDAD) AS CANTI  from ORDENPREPARACION ORP " & vbCrLf & _
        "        	    where ORP.CODVENTA = V.CODVENTA	and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as PENDIENTEPREPARAR, " & vbCrLf & _
        "		isnull(VD.CANTIDADVENTA, 0) - " & vbCrLf & _
        "       isnull((Select SUM(ORP.CANTIDAD) AS CANTI  from ORDENPREPARACION ORP " & vbCrLf & _
        "       	    where ORP.CODVENTA = V.CODVENTA	and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADAPREPARAR, " & vbCrLf & _
        "       isnull((Select SUM(ORP.CANTIDADPREPARAR) AS CANTI  from ORDENPREPARACION ORP " & vbCrLf & _
        "       	    where ORP.CODVENTA = V.CODVENTA	and ORP.CODPRODUCTO = VD.CODPRODUCTO ), 0) as CANTIDADAPREPARARJEFE, " & vbCrLf & _
        "       isnull((Select MAX(convert(varchar(10), ORP.FECHAORPREPARACION, 101)) AS FEC  from ORDENPREPARACION ORP " & vbCrLf & _
        "        		where ORP.CODVENTA = V.CODVENTA and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as FECHAPREPARADA, " & vbCrLf & _
        "       isnull((select MAX(S.NUMSUCURSAL) from SUCURSAL S inner join ORDENPREPARACION OPR " & vbCrLf & _
        "               on S.CODSUCURSAL = OPR.CODSUCORDENPRE where OPR.CODVENTA = V.CODVENTA " & vbCrLf & _
        "               and OPR.CODPRODUCTO = VD.CODPRODUCTO), 'S/D') as DEPOSITO " & vbCrLf & _
        "FROM VENTAS V INNER JOIN VENTASDETALLE VD ON V.CODVENTA = VD.CODVENTA " & vbCrLf & _
        "      		  INNER JOIN PRODUCTOS P ON VD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
        "            INNER JOIN LINEA L ON P.CODLINEA=L.CODLINEA" & vbCrLf & _
        "WHERE V.CODVENTA = " & codigo_venta & vbCrLf & _
        "ORDER BY VD.LINEANUMERO " & vbCrLf
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Function
    Public Function drDetalleVentasOri(ByVal codigo_venta As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "" & vbCrLf & _
            "SELECT VD.CODVENTA, VD.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & vbCrLf & _
            "       isnull((Select MAX(ORP.CODUSUARIOJEFE) AS CANTI  from ORDENPREPARACION ORP " & vbCrLf & _
            "        	    where ORP.CODVENTA = V.CODVENTA	and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODUSUARIOJEFE, " & vbCrLf & _
            "       isnull((Select MAX(ORP.CODUSUARIODEP) AS CANTI  from ORDENPREPARACION ORP " & vbCrLf & _
            "        	    where ORP.CODVENTA = V.CODVENTA	and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODUSUARIODEP, " & vbCrLf & _
            "		ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, isnull(v.direnvio,'') as DIRENVIO, " & vbCrLf & _
            "		isnull(VD.CANTIDADVENTA, 0) as CANTIDADVENTA, " & vbCrLf & _
            "       isnull((select SUM(EM.CANTIDAD) AS CANTI  from VENTASENTREGA EM " & vbCrLf & _
            "        		where EM.CODVENTA = VD.CODVENTA	and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGA, " & vbCrLf & _
            "       isnull(VD.CANTIDADVENTA, 0) - " & vbCrLf & _
            "       isnull((select SUM(EM.CANTIDAD) AS CANTI  from VENTASENTREGA EM " & vbCrLf & _
            "           	where EM.CODVENTA = VD.CODVENTA	and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as PENDIENTEENTREGAR, " & vbCrLf & _
            "       isnull((Select SUM(ORP.TOTAL) AS CANTI  from ORDENPREPARACION ORP " & vbCrLf & _
            "        	    where ORP.CODVENTA = V.CODVENTA	and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADPREPARADA, " & vbCrLf & _
            "       isnull((Select MAX(ORP.CODORPREPARACION) AS COD  from ORDENPREPARACION ORP " & vbCrLf & _
            "       		where ORP.CODVENTA = V.CODVENTA), 0) as CODPREPARADA, " & vbCrLf & _
            "       isnull(VD.CANTIDADVENTA, 0) - " & vbCrLf & _
            "       isnull((Select SUM(ORP.TOTAL) AS CANTI  from ORDENPREPARACION ORP " & vbCrLf & _
            "        	    where ORP.CODVENTA = V.CODVENTA	and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as PENDIENTEPREPARAR, " & vbCrLf & _
            "		isnull(VD.CANTIDADVENTA, 0) - " & vbCrLf & _
            "       isnull((Select SUM(ORP.TOTAL) AS CANTI  from ORDENPREPARACION ORP " & vbCrLf & _
            "       	    where ORP.CODVENTA = V.CODVENTA	and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADAPREPARAR, " & vbCrLf & _
            "       isnull((Select SUM(ORP.CANTIDADPREPARAR) AS CANTI  from ORDENPREPARACION ORP " & vbCrLf & _
            "       	    where ORP.CODVENTA = V.CODVENTA	and ORP.CODPRODUCTO = VD.CODPRODUCTO ), 0) as CANTIDADAPREPARARJEFE, " & vbCrLf & _
            "       isnull((Select MAX(convert(varchar(10), ORP.FECHAORPREPARACION, 101)) AS FEC  from ORDENPREPARACION ORP " & vbCrLf & _
            "        		where ORP.CODVENTA = V.CODVENTA and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as FECHAPREPARADA, " & vbCrLf & _
            "       isnull((select MAX(S.NUMSUCURSAL) from SUCURSAL S inner join ORDENPREPARACION OPR " & vbCrLf & _
            "               on S.CODSUCURSAL = OPR.CODSUCORDENPRE where OPR.CODVENTA = V.CODVENTA " & vbCrLf & _
            "               and OPR.CODPRODUCTO = VD.CODPRODUCTO), 'S/D') as DEPOSITO " & vbCrLf & _
            "FROM VENTAS V INNER JOIN VENTASDETALLE VD ON V.CODVENTA = VD.CODVENTA " & vbCrLf & _
            "      		  INNER JOIN PRODUCTOS P ON VD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
            "            INNER JOIN LINEA L ON P.CODLINEA=L.CODLINEA" & vbCrLf & _
            "WHERE V.CODVENTA = " & codigo_venta & vbCrLf & _
            "ORDER BY VD.LINEANUMERO " & vbCrLf
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Function
    Public Function drDetalleVentas(ByVal codigo_venta As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "" & vbCrLf & _
            "SELECT VD.CODVENTA, VD.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & vbCrLf & _
            "       isnull((Select MAX(ORP.CODUSUARIOJEFE) AS CANTI  from ORDENPREPARACION ORP " & vbCrLf & _
            "        	    where ORP.CODVENTA = V.CODVENTA	and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODUSUARIOJEFE, " & vbCrLf & _
            "       isnull((Select MAX(ORP.CODUSUARIODEP) AS CANTI  from ORDENPREPARACION ORP " & vbCrLf & _
            "        	    where ORP.CODVENTA = V.CODVENTA	and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODUSUARIODEP, " & vbCrLf & _
            "		ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, isnull(v.direnvio,'') as DIRENVIO, " & vbCrLf & _
            "		isnull(VD.CANTIDADVENTA, 0) as CANTIDADVENTA, " & vbCrLf & _
            "       isnull((select SUM(EM.CANTIDAD) AS CANTI  from VENTASENTREGA EM " & vbCrLf & _
            "        		where EM.CODVENTA = VD.CODVENTA	and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGA, " & vbCrLf & _
            "       isnull(VD.CANTIDADVENTA, 0) - " & vbCrLf & _
            "       isnull((select SUM(EM.CANTIDAD) AS CANTI  from VENTASENTREGA EM " & vbCrLf & _
            "           	where EM.CODVENTA = VD.CODVENTA	and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as PENDIENTEENTREGAR, " & vbCrLf & _
            "       isnull((Select SUM(ORP.CANTIDAD) AS CANTI  from ORDENPREPARACION ORP " & vbCrLf & _
            "        	    where ORP.CODVENTA = V.CODVENTA	and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADPREPARADA, " & vbCrLf & _
            "       isnull((Select MAX(ORP.CODORPREPARACION) AS COD  from ORDENPREPARACION ORP " & vbCrLf & _
            "       		where ORP.CODVENTA = V.CODVENTA), 0) as CODPREPARADA, " & vbCrLf & _
            "       isnull(VD.CANTIDADVENTA, 0) - " & vbCrLf & _
            "       isnull((Select SUM(ORP.CANTIDAD) AS CANTI  from ORDENPREPARACION ORP " & vbCrLf & _
            "        	    where ORP.CODVENTA = V.CODVENTA	and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as PENDIENTEPREPARAR, " & vbCrLf & _
            "		isnull(VD.CANTIDADVENTA, 0) - " & vbCrLf & _
            "       isnull((Select SUM(ORP.CANTIDAD) AS CANTI  from ORDENPREPARACION ORP " & vbCrLf & _
            "       	    where ORP.CODVENTA = V.CODVENTA	and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADAPREPARAR, " & vbCrLf & _
            "       isnull((Select SUM(ORP.CANTIDADPREPARAR) AS CANTI  from ORDENPREPARACION ORP " & vbCrLf & _
            "       	    where ORP.CODVENTA = V.CODVENTA	and ORP.CODPRODUCTO = VD.CODPRODUCTO ), 0) as CANTIDADAPREPARARJEFE, " & vbCrLf & _
            "       isnull((Select MAX(convert(varchar(10), ORP.FECHAORPREPARACION, 101)) AS FEC  from ORDENPREPARACION ORP " & vbCrLf & _
            "        		where ORP.CODVENTA = V.CODVENTA and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as FECHAPREPARADA, " & vbCrLf & _
            "       isnull((select MAX(S.NUMSUCURSAL) from SUCURSAL S inner join ORDENPREPARACION OPR " & vbCrLf & _
            "               on S.CODSUCURSAL = OPR.CODSUCORDENPRE where OPR.CODVENTA = V.CODVENTA " & vbCrLf & _
            "               and OPR.CODPRODUCTO = VD.CODPRODUCTO), 'S/D') as DEPOSITO " & vbCrLf & _
            "FROM VENTAS V INNER JOIN VENTASDETALLE VD ON V.CODVENTA = VD.CODVENTA " & vbCrLf & _
            "      		  INNER JOIN PRODUCTOS P ON VD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
            "            INNER JOIN LINEA L ON P.CODLINEA=L.CODLINEA" & vbCrLf & _
            "WHERE V.CODVENTA = " & codigo_venta & vbCrLf & _
            "ORDER BY NUMLINEA /*ORDER BY VD.LINEANUMERO*/ " & vbCrLf
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Function
    'Datos de una ORDEN de preparacion 
    Public Function drDetalleOrdenPreparacionOri(ByVal codigo_venta As Long, ByVal numero_orden As String) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "" & vbCrLf & _
            "select OPR.CODVENTA, OPR.CODPRODUCTO, " & vbCrLf & _
            "OPR.NUMORPREPARACION, OPR.CODORPREPARACION as CODPREPARADA, " & vbCrLf & _
            "rtrim(P.CODIGOBARRA) as CODIGOBARRA,ISNULL(OPR.CODUSUARIOJEFE,0) AS CODUSUARIOJEFE,ISNULL(OPR.CODUSUARIODEP,0) AS CODUSUARIODEP, " & vbCrLf & _
            "isnull(rtrim(P.DESPRODUCTO),'') as DESPRODUCTO, " & vbCrLf & _
            "P.CODMONEDA, isnull(OPR.DIRECCION, '') as DIRENVIO, " & vbCrLf & _
            "isnull(VD.CANTIDADVENTA, 0) as CANTIDADVENTA, " & vbCrLf & _
            "isnull((select sum(CANTIDAD) from VENTASENTREGA where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO), 0) as CANTIDADENTREGA, " & vbCrLf & _
            "isnull(VD.CANTIDADVENTA, 0) - " & vbCrLf & _
            "isnull((select sum(CANTIDAD) from VENTASENTREGA where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO), 0) as PENDIENTEENTREGAR, " & vbCrLf & _
            "isnull((select SUM(CANTIDAD) from ORDENPREPARACION where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO), 0) as CANTIDADPREPARADA, " & vbCrLf & _
            "isnull(VD.CANTIDADVENTA, 0) - " & vbCrLf & _
            "isnull((select SUM(CANTIDAD) from ORDENPREPARACION where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO), 0) as PENDIENTEPREPARAR, " & vbCrLf & _
            "isnull(OPR.CANTIDAD, 0) as CANTIDADAPREPARAR, " & vbCrLf & _
            "isnull((select SUM(CANTIDAD) from ORDENPREPARACION where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO), 0) as PENDIENTEPREPARAR, " & vbCrLf & _
            "isnull((select SUM(CANTIDADPREPARAR) from ORDENPREPARACION where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO and OPR.NUMORPREPARACION = NUMORPREPARACION), 0) as  CANTIDADAPREPARARJEFE, " & vbCrLf & _
            "isnull((select SUM(CANTIDADPREPARAR) from ORDENPREPARACION where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO and OPR.NUMORPREPARACION = NUMORPREPARACION), 0) - " & vbCrLf & _
            "isnull((select SUM(CANTIDAD) from ORDENPREPARACION where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO), 0) as PENDIENTEORDEN, " & vbCrLf & _
            "convert(varchar(10), OPR.FECHAORPREPARACION, 101) as FECHAPREPARADA, " & vbCrLf & _
            "isnull((select NUMSUCURSAL from SUCURSAL where CODSUCURSAL = OPR.CODSUCORDENPRE), '') as DEPOSITO " & vbCrLf & _
            "from ORDENPREPARACION OPR " & vbCrLf & _
            "inner join VENTASDETALLE VD on VD.CODVENTA = OPR.CODVENTA and VD.CODPRODUCTO = OPR.CODPRODUCTO " & vbCrLf & _
        "inner join PRODUCTOS P ON OPR.CODPRODUCTO = P.CODPRODUCTO" & vbCrLf & _
        "INNER JOIN LINEA L ON P.CODLINEA=L.CODLINEA" & vbCrLf & _
            "WHERE OPR.CODVENTA = " & codigo_venta & " and OPR.NUMORPREPARACION = @NUMORDEN " & vbCrLf & _
            "ORDER BY VD.LINEANUMERO" & vbCrLf
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@NUMORDEN", If(numero_orden, ""))
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Function
    Public Function drDetalleOrdenPreparacional18032019(ByVal codigo_venta As Long, ByVal numero_orden As String) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "" & vbCrLf & _
            "select OPR.CODVENTA, OPR.CODPRODUCTO, " & vbCrLf & _
            "OPR.NUMORPREPARACION, OPR.CODORPREPARACION as CODPREPARADA, " & vbCrLf & _
            "rtrim(P.CODIGOBARRA) as CODIGOBARRA,ISNULL(OPR.CODUSUARIOJEFE,0) AS CODUSUARIOJEFE,ISNULL(OPR.CODUSUARIODEP,0) AS CODUSUARIODEP, " & vbCrLf & _
            "isnull(rtrim(P.DESPRODUCTO),'') as DESPRODUCTO, " & vbCrLf & _
            "P.CODMONEDA, isnull(OPR.DIRECCION, '') as DIRENVIO, " & vbCrLf & _
            "isnull(VD.CANTIDADVENTA, 0) as CANTIDADVENTA, " & vbCrLf & _
            "isnull((select sum(CANTIDAD) from VENTASENTREGA where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO), 0) as CANTIDADENTREGA, " & vbCrLf & _
            "isnull(VD.CANTIDADVENTA, 0) - " & vbCrLf & _
            "isnull((select sum(CANTIDAD) from VENTASENTREGA where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO), 0) as PENDIENTEENTREGAR, " & vbCrLf & _
            "isnull((select SUM(CANTIDAD) from ORDENPREPARACION where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO), 0) as CANTIDADPREPARADA, " & vbCrLf & _
            "isnull(VD.CANTIDADVENTA, 0) - " & vbCrLf & _
            "isnull((select SUM(CANTIDAD) from ORDENPREPARACION where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO), 0) as PENDIENTEPREPARAR, " & vbCrLf & _
            "isnull(OPR.CANTIDAD, 0) as CANTIDADAPREPARAR, " & vbCrLf & _
            "isnull((select SUM(CANTIDAD) from ORDENPREPARACION where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO), 0) as PENDIENTEPREPARAR, " & vbCrLf & _
            "isnull((select SUM(CANTIDADPREPARAR) from ORDENPREPARACION where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO and OPR.NUMORPREPARACION = NUMORPREPARACION), 0) as  CANTIDADAPREPARARJEFE, " & vbCrLf & _
            "convert(varchar(10), OPR.FECHAORPREPARACION, 101) as FECHAPREPARADA, " & vbCrLf & _
            "isnull((select NUMSUCURSAL from SUCURSAL where CODSUCURSAL = OPR.CODSUCORDENPRE), '') as DEPOSITO " & vbCrLf & _
            "from ORDENPREPARACION OPR " & vbCrLf & _
            "inner join VENTASDETALLE VD on VD.CODVENTA = OPR.CODVENTA and VD.CODPRODUCTO = OPR.CODPRODUCTO " & vbCrLf & _
        "inner join PRODUCTOS P ON OPR.CODPRODUCTO = P.CODPRODUCTO" & vbCrLf & _
        "INNER JOIN LINEA L ON P.CODLINEA=L.CODLINEA" & vbCrLf & _
            "WHERE OPR.CODVENTA = " & codigo_venta & " and OPR.NUMORPREPARACION = @NUMORDEN " & vbCrLf & _
            "ORDER BY NUMLINEA /*ORDER BY VD.LINEANUMERO*/" & vbCrLf
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@NUMORDEN", If(numero_orden, ""))
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Function

    Public Function drDetalleOrdenPreparacion(ByVal codigo_venta As Long, ByVal numero_orden As String) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "" & vbCrLf & _
            "select OPR.CODVENTA, OPR.CODPRODUCTO, " & vbCrLf & _
            "OPR.NUMORPREPARACION, OPR.CODORPREPARACION as CODPREPARADA, " & vbCrLf & _
            "rtrim(P.CODIGOBARRA) as CODIGOBARRA,ISNULL(OPR.CODUSUARIOJEFE,0) AS CODUSUARIOJEFE,ISNULL(OPR.CODUSUARIODEP,0) AS CODUSUARIODEP, " & vbCrLf & _
            "isnull(rtrim(P.DESPRODUCTO),'') as DESPRODUCTO, " & vbCrLf & _
            "P.CODMONEDA, isnull(OPR.DIRECCION, '') as DIRENVIO, " & vbCrLf & _
            "isnull(VD.CANTIDADVENTA, 0) as CANTIDADVENTA, " & vbCrLf & _
            "isnull((select sum(CANTIDAD) from VENTASENTREGA where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO), 0) as CANTIDADENTREGA, " & vbCrLf & _
            "isnull(VD.CANTIDADVENTA, 0) - " & vbCrLf & _
            "isnull((select sum(CANTIDAD) from VENTASENTREGA where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO), 0) as PENDIENTEENTREGAR, " & vbCrLf & _
            "isnull((select SUM(CANTIDAD) from ORDENPREPARACION where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO), 0) as CANTIDADPREPARADA2, " & vbCrLf & _
            "isnull((select SUM(TOTAL) from ORDENPREPARACION where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO), 0) as CANTIDADPREPARADA, " & vbCrLf & _
            "CASE WHEN isnull(OPR.ULCANTIDAD, 0)= 0 THEN isnull(OPR.CANTIDAD, 0) ELSE isnull(OPR.ULCANTIDAD, 0) END  as ULCANTIDAD, " & vbCrLf & _
            "--isnull(OPR.CANTIDAD, 0) as ULCANTIDAD, " & vbCrLf & _
            "isnull(OPR.CANTIDAD, 0) as CANTIDADAPREPARAR, " & vbCrLf & _
            "isnull((select SUM(CANTIDAD) from ORDENPREPARACION where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO), 0) as PENDIENTEPREPARAR2, " & vbCrLf & _
            "isnull((select SUM(PENDIENTE) from ORDENPREPARACION where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO), 0) as PENDIENTEPREPARAR, " & vbCrLf & _
            "isnull((select SUM(CANTIDADPREPARAR) from ORDENPREPARACION where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO and OPR.NUMORPREPARACION = NUMORPREPARACION), 0) as  CANTIDADAPREPARARJEFE, " & vbCrLf & _
            "convert(varchar(10), OPR.FECHAORPREPARACION, 101) as FECHAPREPARADA, " & vbCrLf & _
            "isnull((select NUMSUCURSAL from SUCURSAL where CODSUCURSAL = OPR.CODSUCORDENPRE), '') as DEPOSITO " & vbCrLf & _
            "from ORDENPREPARACION OPR " & vbCrLf & _
            "inner join VENTASDETALLE VD on VD.CODVENTA = OPR.CODVENTA and VD.CODPRODUCTO = OPR.CODPRODUCTO " & vbCrLf & _
        "inner join PRODUCTOS P ON OPR.CODPRODUCTO = P.CODPRODUCTO" & vbCrLf & _
        "INNER JOIN LINEA L ON P.CODLINEA=L.CODLINEA" & vbCrLf & _
            "WHERE OPR.CODVENTA = " & codigo_venta & " and OPR.NUMORPREPARACION = @NUMORDEN " & vbCrLf & _
            "ORDER BY NUMLINEA /*ORDER BY VD.LINEANUMERO*/" & vbCrLf
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@NUMORDEN", If(numero_orden, ""))
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Function
    'Carga el detalle que esta en la tabla DETALLEVENTA de acuerdo al codigo de venta y de producto
    Public Function Productos_Datos(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal codigo_tipocli As Long, ByVal codigo_moneda As Long) As DataSet
        cnn = New SqlConnection()
        da = New SqlDataAdapter
        cnn = ser.Abrir
        sql = ""
        sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9), @TIPOCLI NUMERIC(9), @MONEDAVENTA NUMERIC(9) " & _
                "SET @EMPRE = " & codigo_empresa & " SET @SUCU = " & codigo_sucursal & " SET @TIPOCLI = " & codigo_tipocli & " SET @MONEDAVENTA = " & codigo_moneda & " SELECT P.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, P.CODFAMILIA, P.CODLINEA, P.CODRUBRO, P.CODIVA, P.CODMEDIDA, P.CODMONEDA, P.CODESTADOPRODUCTO, ISNULL(P.CUENTAMERCADERIA,0)AS CODCUENTAMERCADERIA , ISNULL(P.CUENTAVENTA,0) AS CODCUENTAVENTA, ISNULL(P.CUENTACOSTO,0) AS CODCUENTACOSTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, P.COSTOANTERIOR, ISNULL(P.STOCKMINIMO,0) AS STOCKMINIMO, ISNULL(P.STOCKMAXIMO,0) AS STOCKMAXIMO , P.FECHAINGRESO, ISNULL(RTRIM(P.CODIGOORIGINAL),'') AS CODIGOORIGINAL, ISNULL(P.PORCENCOMI,0) AS PORCENCOMI,P.ULTIMOCOSTO, ISNULL(RTRIM(CAST((SELECT RTRIM(F.NUMFAMILIA) AS NUMFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMFAMILIA, ISNULL(RTRIM(CAST((SELECT RTRIM(F.DESFAMILIA) AS DESFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESFAMILIA, ISNULL(RTRIM(CAST((SELECT RTRIM(L.NUMLINEA) AS NUMLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMLINEA, ISNULL(RTRIM(CAST((SELECT RTRIM(L.DESLINEA) AS DESLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESLINEA, ISNULL(RTRIM(CAST((SELECT RTRIM(R.NUMRUBRO) AS NUMRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMRUBRO, ISNULL(RTRIM(CAST((SELECT RTRIM(R.DESRUBRO) AS DESRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESRUBRO, ISNULL(RTRIM(CAST((SELECT RTRIM(I.NUMIVA) AS NUMIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMIVA, ISNULL(RTRIM(CAST((SELECT RTRIM(I.DESIVA) AS DESIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESIVA, ISNULL((SELECT ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS PORCENTAJEIVA, ISNULL((SELECT ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS COHEFICIENTEIVA, ISNULL(RTRIM(CAST((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, ISNULL(RTRIM(CAST((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, ISNULL(RTRIM(CAST((SELECT RTRIM(U.NUMMEDIDA) AS NUMMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMEDIDA, ISNULL(RTRIM(CAST((SELECT RTRIM(U.DESMEDIDA) AS DESMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMEDIDA, ISNULL(RTRIM(CAST((SELECT RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMESTADOPRODUCTO, ISNULL(RTRIM(CAST((SELECT RTRIM(E.DESESTADOPRODUCTO) AS DESESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESESTADOPRODUCTO, ISNULL(RTRIM(CAST((SELECT RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMDESCUENTO, ISNULL((SELECT ISNULL(D.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE),0) AS PORCENTAJEDESCUENTO, ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAMER, ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAMER, ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAVTA, ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAVTA, ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTACOSTO, ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTACOSTO, ISNULL((SELECT ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR, PRECIOPRIORIDAD PP WHERE P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODEMPRESA = @EMPRE AND PR.CODSUCURSAL = @SUCU AND PR.CODTIPOCLIENTE = @TIPOCLI AND PR.CODMONEDA = @MONEDAVENTA AND PR.CODPRIORIDAD = PP.CODPRIORIDAD AND PP.ORDEN = 1),0) AS PRECIOVENTA FROM PRODUCTOS P WHERE P.CODPRODUCTO = " & codigo_de_producto & " AND P.CODEMPRESA = " & codigo_empresa & ""
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function
    ' ahora aca no resta con las entregas,por lo tanto no hay diferencias.
    Public Function Producto_TotalEnt(ByVal codigo_venta As Long, ByVal codigo_de_producto As Long, ByVal CodEmpresa As Long) As String
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT ISNULL (STR (SUM (VD.CANTIDAD),15,2),0) AS ENTREGADATOTAL FROM VENTASENTREGA VD " & _
        "WHERE " & _
        "  VD.CODVENTA = " & codigo_venta & " AND VD.CODPRODUCTO = " & codigo_de_producto & "   AND  VD.CODEMPRESA = " & CodEmpresa & " "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                Dim entre = dr("ENTREGADATOTAL")
                Return entre
            Catch ex As Exception
                MsgBox(ex.ToString)
            Finally
                dr.Close()
                ser.Cerrar(cnn)
            End Try
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Function
    Public Function Producto_TotalOrdenAL19032019(ByVal codigo_venta As Long, ByVal codigo_de_producto As Long, ByVal CodEmpresa As Long) As String
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT ISNULL (STR (SUM (VD.CANTIDAD),15,2),0) AS ENTREGADATOTAL FROM ORDENPREPARACION VD " & _
        "WHERE " & _
        "  VD.CODVENTA = " & codigo_venta & " AND VD.CODPRODUCTO = " & codigo_de_producto & "   AND  VD.CODEMPRESA = " & CodEmpresa & " "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                Dim entre = dr("ENTREGADATOTAL")
                Return entre
            Catch ex As Exception
            Finally
                dr.Close()
                ser.Cerrar(cnn)
            End Try
        Catch ex As Exception

        End Try
    End Function
    Public Function Producto_TotalOrden(ByVal codigo_venta As Long, ByVal codigo_de_producto As Long, ByVal CodEmpresa As Long) As String
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT ISNULL (STR (SUM (VD.TOTAL),15,2),0) AS ENTREGADATOTAL FROM ORDENPREPARACION VD " & _
        "WHERE " & _
        "  VD.CODVENTA = " & codigo_venta & " AND VD.CODPRODUCTO = " & codigo_de_producto & "   AND  VD.CODEMPRESA = " & CodEmpresa & " "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                Dim entre = dr("ENTREGADATOTAL")
                Return entre
            Catch ex As Exception
            Finally
                dr.Close()
                ser.Cerrar(cnn)
            End Try
        Catch ex As Exception

        End Try
    End Function
    Public Function Producto_TotalOrdenP(ByVal codigo_venta As Long, ByVal numorden As String, ByVal codigo_de_producto As Long, ByVal CodEmpresa As Long) As String
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT ISNULL (STR (SUM (VD.CANTIDAD),15,2),0) AS ENTREGADATOTAL FROM ORDENPREPARACION VD " & _
        "WHERE " & _
        "  VD.CODVENTA = " & codigo_venta & " AND VD.CODPRODUCTO = " & codigo_de_producto & "   AND  VD.CODEMPRESA = " & CodEmpresa & " AND  NUMORPREPARACION = @NUMORDEN "
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@NUMORDEN", If(numorden, ""))
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                Dim entre = dr("ENTREGADATOTAL")
                Return entre
            Catch ex As Exception
            Finally
                dr.Close()
                ser.Cerrar(cnn)
            End Try
        Catch ex As Exception

        End Try
    End Function
    Public Function Producto_EnOrden(ByVal codigo_venta As Long, ByVal numorden As String, ByVal codigo_de_producto As Long, ByVal CodEmpresa As Long) As String
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT ISNULL (STR (SUM (VD.CANTIDAD),15,2),0) AS ENTREGADATOTAL FROM ORDENPREPARACION VD " & _
        "WHERE " & _
        "  VD.CODVENTA = " & codigo_venta & " AND VD.CODPRODUCTO = " & codigo_de_producto & "   AND  VD.CODEMPRESA = " & CodEmpresa & " AND  NUMORPREPARACION = @NUMORDEN "
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@NUMORDEN", If(numorden, ""))
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                Dim entre = dr("ENTREGADATOTAL")
                Return entre
            Catch ex As Exception
            Finally
                dr.Close()
                ser.Cerrar(cnn)
            End Try
        Catch ex As Exception

        End Try
    End Function
    Public Function Producto_Ventas(ByVal codigo_de_producto As Long, ByVal codigo_venta As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT   RTRIM (STR (VD.CANTIDADVENTA,15,2))  AS CANTIDADVENTA FROM VENTASDETALLE VD WHERE VD.CODPRODUCTO = " & codigo_de_producto & " AND VD.CODVENTA = " & codigo_venta & " "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Catch ex As Exception

        End Try
    End Function
    Public Function drTotalVentas(ByVal codigo_empresa As Long, ByVal CodVenta As Long, ByVal CodProducto As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = " " & _
        "SELECT VE.CODENTREGA, VE.CODSUCURSAL,RTRIM (S.DESSUCURSAL)AS DESSUCURSAL, " & _
        " ISNULL(CAST(VE.NUMREMISION AS VARCHAR(18)),'') AS NUMREMISION, " & _
        " CONVERT (VARCHAR (10),VE.FECHAENTREGA,103) AS FECHAENTREGA, " & _
        "STR (VE.CANTIDAD,15,2) AS CANTIDAD , ISNULL(R.NUMREPARTO,'') AS NUMREPARTO  " & _
        " FROM VENTASENTREGA VE  " & _
        " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = VE.CODSUCURSAL " & _
        " LEFT OUTER JOIN REPARTODETALLE RD ON RD.CODVENTA = VE.CODVENTA  " & _
        " AND RD.CODPRODUCTO = VE.CODPRODUCTO " & _
        " LEFT OUTER JOIN REPARTO R ON R.CODREPARTO = RD.CODREPARTO " & _
        " WHERE VE.CODVENTA = " & CodVenta & " And VE.CODPRODUCTO = " & CodProducto & " And VE.CODEMPRESA = " & codigo_empresa & " "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr

        Catch ex As Exception

        End Try
    End Function
    Public Function drTotalOrdenPreparacion(ByVal codigo_empresa As Long, ByVal CodVenta As Long, ByVal CodProducto As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "" & vbCrLf & _
        "select " & vbCrLf & _
        "OPR.CODVENTA, rtrim(OPR.NUMORPREPARACION) as NUMORPREPARACION," & vbCrLf & _
        "convert(varchar(10), OPR.FECHAORPREPARACION, 101) as FECHAORPREPARACION," & vbCrLf & _
        "OPR.CODORPREPARACION as CODPREPARADA, OPR.CODPRODUCTO," & vbCrLf & _
        "isnull(VD.CANTIDADVENTA, 0) as CANTIDADVENTA," & vbCrLf & _
        "isnull((select SUM(CANTIDAD) from ORDENPREPARACION where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO), 0) as CANTIDADPREPARADA," & vbCrLf & _
        "isnull(OPR.CANTIDAD, 0) as CANTIDADAPREPARAR," & vbCrLf & _
        "isnull((select SUM(CANTIDADPREPARAR) from ORDENPREPARACION where CODVENTA = OPR.CODVENTA and CODPRODUCTO = OPR.CODPRODUCTO and OPR.NUMORPREPARACION = NUMORPREPARACION), 0) as  CANTIDADAPREPARARJEFE, " & vbCrLf & _
        "P.CODIGOBARRA, P.DESPRODUCTO," & vbCrLf & _
        "S.CODSUCURSAL, rtrim(S.DESSUCURSAL) as DESSUCURSAL, rtrim(S.NUMSUCURSAL) as NUMSUCURSAL" & vbCrLf & _
        "from ORDENPREPARACION OPR" & vbCrLf & _
        "inner join PRODUCTOS P on P.CODPRODUCTO = OPR.CODPRODUCTO" & vbCrLf & _
        "inner join VENTASDETALLE VD on OPR.CODVENTA = VD.CODVENTA and OPR.CODPRODUCTO = VD.CODPRODUCTO" & vbCrLf & _
        "inner join SUCURSAL S on S.CODSUCURSAL = OPR.CODSUCORDENPRE" & vbCrLf & _
        "where OPR.CODVENTA = " & CodVenta & " and OPR.CODPRODUCTO = " & CodProducto & " and OPR.CODEMPRESA = " & codigo_empresa & "" & vbCrLf
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr


        Catch ex As Exception

        End Try
    End Function
    Public Function Entrega_Ventas(ByVal codigo_de_producto As Long, ByVal codigo_venta As Long) As String
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = " " & _
        "SELECT ISNULL(MAX(VD.CANTIDADVENTA)-ISNULL(SUM(VE.CANTIDAD),0),0) AS PENDIENTE " & _
        "FROM VENTASDETALLE VD " & _
        " LEFT OUTER JOIN VENTASENTREGA VE ON VD.CODPRODUCTO = VE.CODPRODUCTO AND VD.CODVENTA = VE.CODVENTA  " & _
        "WHERE VD.CODVENTA = " & codigo_venta & " AND VD.CODPRODUCTO = " & codigo_de_producto & ""
        Dim cant1 As String = ""
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            While dr.Read
                cant1 = dr("PENDIENTE")
            End While
            dr.Close()
            ser.Cerrar(cnn)
            Return cant1

        Catch ex As Exception

        End Try
    End Function
    Public Function Deposito_Preparada(ByVal codigo_producto As Long, ByVal codigo_venta As Long) As String
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "" & vbCrLf & _
            " select isnull(rtrim(max(S.NUMSUCURSAL)) , 'S/D') as DESDEPOSITOPREPARADA " & vbCrLf & _
            "  from ORDENPREPARACION OPR " & vbCrLf & _
            "  inner join SUCURSAL S on OPR.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf & _
            "  where OPR.CODPRODUCTO = " & codigo_producto & " and OPR.CODVENTA = " & codigo_venta & vbCrLf
        Dim desDepPrep As String = ""
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            While dr.Read
                desDepPrep = dr("DESDEPOSITOPREPARADA")
            End While
            Return desDepPrep

        Catch ex As Exception

        End Try
    End Function
    Public Function Total_Ventas(ByVal codigo_de_producto As Long, ByVal codigo_venta As Long) As Decimal
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT STR (VD.CANTIDADVENTA,15,2) AS CANTIDADVENTA FROM VENTASDETALLE VD WHERE VD.CODPRODUCTO = " & codigo_de_producto & " AND VD.CODVENTA = " & codigo_venta & " "
        Dim cant1 As Decimal
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            While dr.Read
                cant1 = dr("CANTIDADVENTA")
            End While
            Return cant1
        Catch ex As Exception

        End Try
    End Function

    Public Function CargarComprobantes(ByVal codigo_empresa As Long, ByVal condicion As String) As SqlDataReader

        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT V.CODVENTA, V.CODCLIENTE, V.CODMONEDA, V.CODCOMPROBANTE, " & _
              "V.CODSUCURSAL, V.FECHAVENTA, " & _
              "ISNULL(V.TOTALEXENTA, 0) AS TOTALEXENTA, " & _
              "ISNULL(V.TOTALGRAVADA, 0) AS TOTALGRAVADA, " & _
              "ISNULL(V.TOTALIVA, 0) AS TOTALIVA, " & _
              "ISNULL(V.TOTALDESCUENTO, 0) AS TOTALDESCUENTO, " & _
              "ISNULL(V.COTIZACION1, 0) AS COTIZACION1, " & _
              "ISNULL(V.COTIZACION2, 0) AS COTIZACION2, " & _
              "V.NUMVENTA, V.FECGRA, ISNULL(V.TIPOVENTA, 0) AS TIPOVENTA, " & _
              "V.MODALIDADPAGO, V.CODVENDEDOR, RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, " & _
              "(RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, " & _
              "ISNULL(C.DIASVENCIMIENTO, 0) AS DIASVENCIMIENTO, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
              "ISNULL(V.PORCENTAJEDESCUENTO, 0) AS PORCENTAJEDESCUENTO, V.ESTADO FROM " & _
              "VENTAS V, CLIENTES C, MONEDA M, SUCURSAL S, TIPOCOMPROBANTE TC, VENDEDOR VD " & _
              "WHERE V.CODEMPRESA = " & codigo_empresa & " AND V.CODCLIENTE = C.CODCLIENTE AND " & _
              "V.CODMONEDA = M.CODMONEDA AND V.CODCOMPROBANTE = TC.CODCOMPROBANTE AND " & _
              "V.CODSUCURSAL = S.CODSUCURSAL AND " & _
              "V.CODVENDEDOR = VD.CODVENDEDOR AND V.ESTADO = 9 " & condicion
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Finally
        End Try

    End Function
    Function DevuelveMoneda(ByVal codVenta As Long) As Long
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT CODMONEDA FROM VENTAS WHERE CODVENTA = " & codVenta & ""
        cmd.Connection = cnn
        cmd.CommandText = (sql)
        Try
            dr = cmd.ExecuteReader
            While dr.Read
                Return dr("CODMONEDA")
            End While

        Catch ex As SqlException
            MsgBox(ex.ToString)
            Return Nothing
        Finally
            dr.Close()
            ser.Cerrar(cnn)
        End Try
    End Function
    Public Function TotalgeneralEntregado(ByVal codigo_de_producto As Long, ByVal CodEmpresa As Long, Optional ByVal Sucursal As String = "") As Decimal
        Dim condicion As String
        If Sucursal <> "" Then
            condicion = "AND V.CODSUCURSAL = @SUCURSAL"
        End If
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT ISNULL(SUM (VD.CANTIDAD),0) AS ENTREGADATOTAL FROM VENTASENTREGA VD, ventas V " & _
        "WHERE VD.CODPRODUCTO = " & codigo_de_producto & "   AND V.CODVENTA=VD.CODVENTA AND V.CODEMPRESA = " & CodEmpresa & "  " & _
        " " & condicion & " "
        Try
            cmd = New SqlCommand(sql, cnn)
            If Sucursal <> "" Then
                cmd.Parameters.AddWithValue("@SUCURSAL", Sucursal)
            End If
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                Dim entre = Math.Round(dr("ENTREGADATOTAL"), 2)
                Return CDbl(entre)
            Catch ex As Exception
            Finally
                dr.Close()
                ser.Cerrar(cnn)
            End Try
        Catch ex As Exception

        End Try
    End Function
    Public Function TotalgeneralVendido(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, Optional ByVal SUCURSAL As String = "") As Decimal
        Dim condicion As String
        If SUCURSAL <> "" Then
            condicion = "AND V.CODSUCURSAL = @SUCURSAL"
        End If
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT ISNULL(SUM (VD.CANTIDADVENTA),0) AS CANTIDADVENTA FROM VENTASDETALLE VD, ventas v " & _
        " WHERE VD.CODPRODUCTO = " & codigo_de_producto & " AND V.CODEMPRESA = " & codigo_empresa & "  AND VD.CODVENTA = V.CODVENTA AND V.ESTADO = 0  " & condicion & " "
        Dim cant1 As Decimal
        Try
            cmd = New SqlCommand(sql, cnn)
            If SUCURSAL <> "" Then
                cmd.Parameters.AddWithValue("@SUCURSAL", SUCURSAL)
            End If
            dr = cmd.ExecuteReader
            While dr.Read
                cant1 = Math.Round(dr("CANTIDADVENTA"), 2)
            End While
            Return cant1

        Catch ex As Exception

        End Try
    End Function
    Public Function UltimoNumeroRemision(ByVal codEmpresa As Long) As String
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT ISNULL(MAX(CAST(NUMREMISION AS NUMERIC(18))), 0) AS ULTIMO FROM VENTASENTREGA WHERE  CODEMPRESA = " & codEmpresa & ""
        Dim ultimo As Long
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            While dr.Read
                ultimo = dr("ULTIMO")
            End While
        Catch ex As Exception
            Throw
        Finally
            dr.Close()
            ser.Cerrar(cnn)
        End Try
        Return ultimo
    End Function
    Public Function BuscaChofer(ByVal cod_vehiculo As Long, ByVal CODEMPRESA As Long) As DataSet
        cnn = New SqlConnection()
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = " SELECT  RTRIM(C.NUMCHOFER) AS NUMCHOFER,RTRIM(C.DESCHOFER) AS DESCHOFER, " & _
              " RTRIM (V.CODCHOFER) AS CODCHOFER " & _
              " FROM  CHOFERES C, " & _
              " VEHICULOS V WHERE " & _
              " V.CODVEHICULO = " & cod_vehiculo & " AND V.CODCHOFER = C.CODCHOFER AND V.CODEMPRESA = " & CODEMPRESA & " "

        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function
    Public Function DsRecorrerDescripcionRemision(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long, ByVal codigo_comprobante As Long, ByVal fechaEntrega As String) As DataSet

        ser = New BD.ABD
        cnn = New SqlConnection()
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = " " & _
              " SELECT  P.CODIGOBARRA,P.DESPRODUCTO AS DESPRODUCTO, ROUND(V.CANTIDAD,2) AS CANTIDAD " & _
              " FROM VENTASENTREGA V,PRODUCTOS P " & _
              " WHERE V.CODPRODUCTO = P.CODPRODUCTO " & _
              " AND V.NUMREMISION = '" & codigo_de_busqueda & "' " & _
              " AND V.CODEMPRESA = " & codigo_empresa & " AND V.CODCOMPROBANTE = " & codigo_comprobante & " AND V.FECHAENTREGA = @FECHAENTREGA "

        da = New SqlClient.SqlDataAdapter(sql, cnn)
        da.SelectCommand.Parameters.AddWithValue("@FECHAENTREGA", If(fechaEntrega, ""))
        ds = New DataSet
        Try
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function
    Public Function TotalCantidad(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long, Optional codigo_comprobante As String = "") As Decimal
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = " SELECT  P.CODIGOBARRA,P.DESPRODUCTO AS DESPRODUCTO, V.CANTIDAD AS CANTIDAD " & _
         " FROM VENTASENTREGA V,PRODUCTOS P" & _
         " WHERE V.CODPRODUCTO = P.CODPRODUCTO " & _
         " AND V.NUMREMISION =" & codigo_de_busqueda & " " & _
         " AND V.CODEMPRESA = " & codigo_empresa & " AND V.CODCOMPROBANTE = @CODCOMPROBANTE"
        Dim apagar As Decimal
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@CODCOMPROBANTE", If(codigo_comprobante, ""))
            dr = cmd.ExecuteReader
            While dr.Read
                apagar = apagar + Math.Round(dr("CANTIDAD"), 2)
            End While
            Return apagar

        Catch ex As Exception
        End Try
    End Function

    Public Function Producto_Entregado(ByVal codigo_de_producto As Long, ByVal codigo_venta As Long, ByVal CodEmpresa As Long, Optional ByVal Sucursal As String = "") As Decimal
        Dim condicion As String
        If Sucursal <> "" Then
            condicion = "AND V.CODSUCURSAL = @SUCURSAL"
        End If
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT ISNULL(SUM (VD.CANTIDAD),0) AS ENTREGADATOTAL FROM VENTASENTREGA VD " & _
        "WHERE VD.CODPRODUCTO = " & codigo_de_producto & "   AND VD.CODVENTA = " & codigo_venta & " AND VD.CODEMPRESA = " & CodEmpresa & "  " & _
        " " & condicion & " "
        Try
            cmd = New SqlCommand(sql, cnn)
            If Sucursal <> "" Then
                cmd.Parameters.AddWithValue("@SUCURSAL", Sucursal)
            End If
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                Dim entre = Math.Round(dr("ENTREGADATOTAL"), 2)
                Return CDec(entre)
            Catch ex As Exception
            Finally
                dr.Close()
                ser.Cerrar(cnn)
            End Try
        Catch ex As Exception

        End Try
    End Function
    Public Function insertarEntrega(ByVal codVenta As Long, ByVal codEmpresa As Long, ByVal CodComprobante As Integer, ByVal codUsuario As Long, ByVal fechaEntrega As String, ByVal detalles As DataTable, ByVal codigo_ip As String, ByVal NuevaEntrega As Boolean, ByVal NumeroRemision As String, ByVal FechaTermino As String, ByVal codVehiculo As Long, ByVal codChofer As Long, ByVal direccion As String) As Boolean
        Dim cmd As New SqlCommand
        Dim myTrans As SqlTransaction
        Dim CodigoEntrega As String
        Dim i As Integer
        Dim codProducto As Long
        Dim Cantidad As String
        Dim CantidadEntregada As Decimal
        Dim TotalEntrega As Decimal
        Dim CantidadVendida As Decimal
        Dim resultado As Boolean = False
        Dim codsucursal As Integer
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EntregaMercaderia2")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        b = Format(Now(), "dd/MM/yyyy")
        b = Date.Parse(Now(), formato)
        strFecha = b
        'MODIFICADO
        If CodComprobante = 0 Then
            fechaEntrega = Now().ToShortDateString
            FechaTermino = Now().ToShortDateString
            NumeroRemision = "NULL"
        End If
        cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
        cmd.Parameters.AddWithValue("@FECHAENTREGA", " " & fechaEntrega & " ")
        cmd.Parameters.AddWithValue("@FECHATERMINO", If(FechaTermino, ""))
        cmd.Parameters.AddWithValue("@DIRECCION", If(direccion, ""))
        cmd.Parameters.AddWithValue("@NUMREMISION", If(NumeroRemision, ""))
        If NuevaEntrega Then
            CodigoEntrega = sentFuncion.Maximo("CODENTREGA", "VENTASENTREGA") + 1
            For i = 0 To detalles.Rows.Count - 1
                codVenta = detalles.Rows(i).Item("CodVenta")
                codProducto = detalles.Rows(i).Item("CodProducto")
                CantidadEntregada = detalles.Rows(i).Item("CantidadEntregada")
                Cantidad = detalles.Rows(i).Item("CantidadEntregada")

                codsucursal = detalles.Rows(i).Item("Sucursal")
                If CantidadEntregada > 0 Then
                    Cantidad = Cantidad.Replace(".", "")
                    Cantidad = Cantidad.Replace(",", ".")
                    sql = ""
                    sql = "" & _
                           "DECLARE @NUMERO NUMERIC(18), " & vbCrLf & _
                           "@codEntrega NUMERIC(9) " & vbCrLf & _
                           "SET @codEntrega = (SELECT ISNULL(MAX(codEntrega),0)+1 FROM VENTASENTREGA) " & vbCrLf & _
                           "SET @NUMERO = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO " & vbCrLf & _
                                            "FROM DETPC D " & vbCrLf & _
                                            "WHERE D.CODEMPRESA = " & codEmpresa & " AND D.CODSUCURSAL = " & codsucursal & " " & vbCrLf & _
                                            "AND D.IP = @IP AND D.CODCOMPROBANTE = " & CodComprobante & " ) " & vbCrLf & _
                           "INSERT INTO VENTASENTREGA (CODENTREGA, CODVENTA, CODPRODUCTO,CANTIDAD, " & vbCrLf & _
                           "CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
                           "FECGRA, NUMREMISION, FECHATERMINO, CODVEHICULO, CODCHOFER, OBSERVACION,CODCOMPROBANTE)  " & _
               "VALUES (@codEntrega, " & codVenta & "," & codProducto & ", " & Cantidad & ", " & vbCrLf & _
                       codsucursal & ", @FECHAENTREGA,  " & codUsuario & "," & codEmpresa & ", ' " & strFecha & " ', " & vbCrLf & _
                       If(CodComprobante = 0, "NULL", "@NUMREMISION") & ", @FECHATERMINO, " & codVehiculo & ", " & codChofer & ", @DIRECCION ," & CodComprobante & ") " & _
               " UPDATE DETPC SET ULTIMO = @NUMREMISION " & _
               " WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " " & _
               " AND CODSUCURSAL = " & codsucursal & " AND CODCOMPROBANTE = " & CodComprobante & " " & _
               "SELECT @codEntrega AS CODIGO "
                    Try
                        cmd.CommandText = (sql)
                        dr = cmd.ExecuteReader
                        If dr.HasRows Then
                            dr.Read()
                            CodigoEntrega = dr("CODIGO")
                            resultado = True
                            dr.Close()
                        End If

                    Catch ex As SqlException
                        MsgBox(ex.ToString)
                        Return False
                    End Try
                End If
            Next
        End If
        If resultado = False Then
            ser.Cerrar(cnn)
            Return False
        Else
            myTrans.Commit()
            Return True
        End If
    End Function
    Public Function insertarE(ByVal codVenta As Long, ByVal codEmpresa As Long, ByVal CodComprobante As Integer, ByVal codUsuario As Long, ByVal fechaEntrega As String, ByVal detalles As DataTable, ByVal codigo_ip As String, ByVal NuevaEntrega As Boolean, ByVal NumeroRemision As String, ByVal FechaTermino As String, ByVal codVehiculo As Long, ByVal codChofer As Long, ByVal direccion As String, ByVal codcomprobante_remision As Long) As Boolean
        Dim cmd As New SqlCommand
        Dim myTrans As SqlTransaction
        Dim CodigoEntrega As String
        Dim i As Integer
        Dim codProducto As Long
        Dim Cantidad As String
        Dim CantidadEntregada As Decimal
        Dim TotalEntrega As Decimal
        Dim CantidadVendida As Decimal
        Dim resultado As Boolean = False
        Dim codsucursal As Integer
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EntregaMercaderia")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        b = Format(Now(), "dd/MM/yyyy")
        b = Date.Parse(Now(), formato)
        strFecha = b
        'MODIFICADO
        Dim DiasCredito, CodVehiculoPreparacion, codChoferPreparacion As String
        If CodComprobante = 0 Then
            fechaEntrega = Now().ToShortDateString
            FechaTermino = Now().ToShortDateString
            DiasCredito = "NULL"
            CodVehiculoPreparacion = "NULL"
            codChoferPreparacion = "NULL"
        Else
            DiasCredito = NumeroRemision
            CodVehiculoPreparacion = "NULL"
            codChoferPreparacion = "NULL"
        End If
        cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
        cmd.Parameters.AddWithValue("@FECHAENTREGA", " " & fechaEntrega & " ")
        cmd.Parameters.AddWithValue("@FECHATERMINO", If(FechaTermino, ""))
        cmd.Parameters.AddWithValue("@DIRECCION", If(direccion, ""))
        cmd.Parameters.AddWithValue("@NUMREMISION", If(NumeroRemision, ""))
        If NuevaEntrega Then
            CodigoEntrega = sentFuncion.Maximo("CODENTREGA", "VENTASENTREGA") + 1
            For i = 0 To detalles.Rows.Count - 1
                codProducto = detalles.Rows(i).Item("CodProducto")
                CantidadEntregada = detalles.Rows(i).Item("CantidadEntregada")
                Cantidad = detalles.Rows(i).Item("CantidadEntregada")
                TotalEntrega = detalles.Rows(i).Item("TotalEntrega")
                CantidadVendida = detalles.Rows(i).Item("CantidadVentas")
                codsucursal = detalles.Rows(i).Item("Sucursal")
                If CantidadVendida >= (CantidadEntregada + TotalEntrega) And CantidadEntregada > 0 Then
                    Cantidad = Cantidad.Replace(".", "")
                    Cantidad = Cantidad.Replace(",", ".")
                    sql = ""
                    sql = "" & _
                           "DECLARE @NUMERO NUMERIC(9), " & vbCrLf & _
                           "@codEntrega NUMERIC(9) " & vbCrLf & _
                           "SET @codEntrega = (SELECT ISNULL(MAX(codEntrega),0)+1 FROM VENTASENTREGA) " & vbCrLf & _
                           "SET @NUMERO = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO " & vbCrLf & _
                                            "FROM DETPC D " & vbCrLf & _
                                            "WHERE D.CODEMPRESA = " & codEmpresa & " AND D.CODSUCURSAL = " & codsucursal & " " & vbCrLf & _
                                            "AND D.IP = @IP AND D.CODCOMPROBANTE = " & CodComprobante & " ) " & vbCrLf & _
                           "INSERT INTO VENTASENTREGA (CODENTREGA, CODVENTA, CODPRODUCTO,CANTIDAD, " & vbCrLf & _
                           "CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
                           "FECGRA, NUMREMISION, FECHATERMINO, CODVEHICULO, CODCHOFER, OBSERVACION,CODCOMPROBANTE)  " & _
               "VALUES (@codEntrega, " & codVenta & "," & codProducto & ", " & Cantidad & ", " & vbCrLf & _
                       codsucursal & ", @FECHAENTREGA,  " & codUsuario & "," & codEmpresa & ", ' " & strFecha & " ', @NUMREMISION, " & vbCrLf &
                       "@FECHATERMINO, " & CodVehiculoPreparacion & "," & codChoferPreparacion & ", @DIRECCION ," & codcomprobante_remision & ") " & _
               "UPDATE DETPC SET ULTIMO =  @NUMREMISION WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " " & _
               " AND CODSUCURSAL = " & codsucursal & " AND CODCOMPROBANTE = " & CodComprobante & " " & _
               "SELECT @codEntrega AS CODIGO "
                    Try
                        cmd.CommandText = (sql)
                        dr = cmd.ExecuteReader
                        If dr.HasRows Then
                            dr.Read()
                            CodigoEntrega = dr("CODIGO")
                            resultado = True
                            dr.Close()
                        End If

                    Catch ex As SqlException
                        MsgBox(ex.ToString)
                        Return False
                    End Try
                End If
            Next
        End If
        If resultado = False Then
            ser.Cerrar(cnn)
            Return False
        Else
            myTrans.Commit()
            Return True
        End If
    End Function
    Public Function Producto_Sucursal(ByVal codigo_producto As Long, ByVal codigo_sucursal As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "select isnull(sum(PS.CANTIDAD), 0) as CANTIDAD from PRODUCTOSUCURSAL PS " & vbCrLf & _
            " where PS.CODSUCURSAL = " & codigo_sucursal & vbCrLf & _
            "   and PS.CODPRODUCTO = " & codigo_producto & vbCrLf
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception

        End Try
    End Function
End Class
