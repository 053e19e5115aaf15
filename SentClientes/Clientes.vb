Imports System.Data.SqlClient

Partial Public Class Clientes
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Private ser As BD.ABD
    Private sqlc As SqlClient.SqlConnection
    Private cmd As SqlClient.SqlCommand
    Private myTrans As SqlTransaction


    Private sql As String
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim dtZona As DataTable
    Dim dtContacto As DataTable
    Dim dtDatos As DataTable

    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter

    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas
    Private cnn As SqlClient.SqlConnection


    Private strFecha As String
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha, b As Date
    Dim dtClienteVendedor As New DataTable
    Dim dt As DataTable
    Public Sub New()
        ser = New BD.ABD
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtZona = New DataTable("ZONA")
        dtContacto = New DataTable("CONTACTO")
        dtDatos = New DataTable("DATOS")
        cmd = New SqlClient.SqlCommand
        sqlc = New SqlClient.SqlConnection
    End Sub

    Public Function Insertar(ByVal numcliente As String, ByVal nombre As String, ByVal apellido As String,
                             ByVal codtipocliente As String, ByVal fechaIngreso As String, ByVal fechaNac As String,
                             ByVal dni As String, ByVal ruc As String, ByVal exento As String, ByVal inactivo As String,
                             ByVal tipocliente As String, ByVal direccion As String, ByVal direnvio As String,
                             ByVal codciudad As String, ByVal telefono As String, ByVal celular As String,
                             ByVal fax As String, ByVal mail As String, ByVal web As String, ByVal codcobrador As String,
                             ByVal codvendedor As String, ByVal codcomision As String, ByVal limitecredito As String,
                             ByVal diasvencimiento As String, ByVal porcentaje As String, ByVal codcuenta As String,
                             ByVal condicionvta As String, ByVal obs As String, ByVal codSucursal As String,
                             ByVal listaprecio As String, ByVal codzona As String, ByVal barrio As String, ByVal codchofer As String,
                             ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codRuta As String, ByVal codRubroCliente As String,
                             ByVal mayorista As Short, ByVal permitirdescuento As Short, ByVal Secuencia As String,
                             ByVal Lunes As String, ByVal Martes As String, ByVal Miercoles As String, ByVal Jueves As String,
                             ByVal Viernes As String, ByVal Sabado As String, ByVal Domingo As String,
                             ByVal tipoidentificacion As String, ByVal codtipooperacionDe As String, ByVal Email2 As String,
                             ByVal EmailSet As String, ByVal Nrocasa As String, ByVal CiudadSet As String, ByVal Juridica As Byte) As Boolean

        If Val(codcuenta) = 0 Then
            codcuenta = "NULL"
        End If


        If Val(tipoidentificacion) = 0 Then
            tipoidentificacion = "NULL"
        End If

        If Len(Secuencia) = 0 Then Secuencia = 0

        If Lunes = -1 Then Lunes = 1
        If Martes = -1 Then Martes = 1
        If Miercoles = -1 Then Miercoles = 1
        If Jueves = -1 Then Jueves = 1
        If Viernes = -1 Then Viernes = 1
        If Sabado = -1 Then Sabado = 1
        If Domingo = -1 Then Domingo = 1
        Dim Frecuencia As String
        Frecuencia = Lunes & Martes & Miercoles & Jueves & Viernes & Sabado & Domingo

        If Val(codtipocliente) = 0 Then
            codtipocliente = "NULL"
        End If

        If Val(codcobrador) = 0 Then
            codcobrador = "NULL"
        End If

        If Val(codvendedor) = 0 Then
            codvendedor = "NULL"
        End If

        If codcomision = "" Then   '0
            codcomision = "NULL"
        End If

        If Val(codSucursal) = 0 Then
            codSucursal = "NULL"
        End If

        If Val(codciudad) = 0 Then
            codciudad = "NULL"
        End If

        If Val(codzona) = 0 Then
            codzona = "NULL"
        End If

        If Val(codchofer) = 0 Then
            codchofer = "NULL"
        End If

        If Val(codRuta) = 0 Then
            codRuta = "NULL"
        End If

        If exento = -1 Then
            exento = 1
        End If

        If inactivo = -1 Then
            inactivo = 1
        End If

        If tipocliente = -1 Then
            tipocliente = 1
        End If

        If Val(codRubroCliente) = 0 Then
            codRubroCliente = "NULL"
        End If

        If mayorista = -1 Then
            mayorista = 1
        End If

        If permitirdescuento = -1 Then
            permitirdescuento = 1
        End If

        If Val(codtipooperacionDe) = 0 Then
            codtipooperacionDe = "NULL"
        End If

        If Email2 = "" Then
            Email2 = "NULL"
        End If

        If EmailSet = "" Then
            EmailSet = "NULL"
        End If


        If Val(CiudadSet) = 0 Then
            CiudadSet = "NULL"
        End If


        If Nrocasa = "" Then
            Nrocasa = "NULL"
        End If


        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarCliente")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODCLIENTE), 0) + 1 FROM CLIENTES) " & _
                  "INSERT INTO CLIENTES(CODCLIENTE, NUMCLIENTE, NOMBRE, APELLIDO, CODTIPOCLIENTE, " & _
                  "FECHAINGRESO, FECHANACIMIENTO, NUMCEDULA, RUC, CLIENTEEXENTO, DIRECCION, " & _
                  "DIRENVIO, CODZONA, TELEFONO, CELULAR, FAX, EMAIL, WEB, CODCOBRADOR, CODVENDEDOR, " & _
                  "CODIGOCOMISION, LIMCREDITO, DIASVENCIMIENTO, PORCENTAJE, CODPLANCUENTA, " & _
                  "CONDICIONVENTA, OBSERVACION, CODSUCURSAL, CODUSUARIO, CODEMPRESA, FECGRA, CODLISTA, " & vbCrLf &
                  "ESTADOCLIENTE, CODCIUDAD, BARRIO, CODCHOFER, CODRUTA, CODRUBROCLIENTE, TIPOCLIENTE, " & vbCrLf &
                  "MAYORISTA, DESCUENTOPERMISO, SECUENCIA, FRECUENCIA, CODIDENTIFICACION, CODTIPOOPERACIONDE, EMAIL2, EMAILSET, NUMEROCASA, CODCIUDADDE, JURIDICA)" &
                  " VALUES(@CODIGO, @NUMCLIENTE, @NOMBRE, @APELLIDO, @CODTIPOCLIENTE, " & _
                  "@FECHAINGRESO, NULL, @NUMCEDULA, @RUC, @CLIENTEEXENTO, @DIRECCION, " & _
                  "@DIRENVIO, @CODZONA, @TELEFONO, @CELULAR, @FAX, @EMAIL, @WEB, @CODCOBRADOR, @CODVENDEDOR, " & _
                  "@CODIGOCOMISION, @LIMCREDITO, @DIASVENCIMIENTO, @PORCENTAJE, @CODPLANCUENTA, " & _
                  "@CONDICIONVENTA, @OBSERVACION, @CODSUCURSAL, " & codUsuario & ", " & codEmpresa & ", GETDATE(), @CODLISTA, " & _
                  "@ESTADOCLIENTE, @CODCIUDAD, @BARRIO, @CODCHOFER , @CODRUTA, @CODRUBROCLIENTE, @TIPOCLIENTE, " & _
                  mayorista & ", " & permitirdescuento & ", @SECUENCIA, @FRECUENCIA, @CODIDENTIFICACION, @CODTIPOOPERACIONDE, " & _
                  "@EMAIL2, @EMAILSET, @NUMEROCASA, @CODCIUDADDE, " & Juridica & "  ) " & vbCrLf


            cmd.Parameters.Clear()
            AgregarParametro(cmd, "@NUMCLIENTE", numcliente)
            AgregarParametro(cmd, "@NOMBRE", nombre)
            AgregarParametro(cmd, "@APELLIDO", apellido)
            AgregarParametroNulo(cmd, "@CODTIPOCLIENTE", codtipocliente)
            AgregarParametro(cmd, "@FECHAINGRESO", fechaIngreso)
            AgregarParametro(cmd, "@NUMCEDULA", dni)
            AgregarParametro(cmd, "@RUC", ruc)
            AgregarParametro(cmd, "@CLIENTEEXENTO", exento)
            AgregarParametro(cmd, "@DIRECCION", direccion)
            AgregarParametro(cmd, "@DIRENVIO", direnvio)
            AgregarParametroNulo(cmd, "@CODZONA", codzona)
            AgregarParametro(cmd, "@TELEFONO", telefono)
            AgregarParametro(cmd, "@CELULAR", celular)
            AgregarParametro(cmd, "@FAX", fax)
            AgregarParametro(cmd, "@EMAIL", mail)
            AgregarParametro(cmd, "@WEB", web)
            AgregarParametroNulo(cmd, "@CODCOBRADOR", codcobrador)
            AgregarParametroNulo(cmd, "@CODVENDEDOR", codvendedor)
            AgregarParametroNulo(cmd, "@CODIGOCOMISION", codcomision)
            AgregarParametro(cmd, "@LIMCREDITO", limitecredito)
            AgregarParametro(cmd, "@DIASVENCIMIENTO", diasvencimiento)
            AgregarParametro(cmd, "@PORCENTAJE", porcentaje)
            AgregarParametroNulo(cmd, "@CODPLANCUENTA", codcuenta)
            AgregarParametro(cmd, "@CONDICIONVENTA", condicionvta)
            AgregarParametro(cmd, "@OBSERVACION", obs)
            AgregarParametroNulo(cmd, "@CODSUCURSAL", codSucursal)
            AgregarParametro(cmd, "@CODLISTA", listaprecio)
            AgregarParametro(cmd, "@ESTADOCLIENTE", inactivo)
            AgregarParametroNulo(cmd, "@CODCIUDAD", codciudad)
            AgregarParametro(cmd, "@BARRIO", barrio)
            AgregarParametroNulo(cmd, "@CODCHOFER", codchofer)
            AgregarParametroNulo(cmd, "@CODRUTA", codRuta)
            AgregarParametroNulo(cmd, "@CODRUBROCLIENTE", codRubroCliente)
            AgregarParametro(cmd, "@TIPOCLIENTE", tipocliente)
            AgregarParametro(cmd, "@SECUENCIA", Secuencia)
            AgregarParametro(cmd, "@FRECUENCIA", Frecuencia)
            AgregarParametroNulo(cmd, "@CODIDENTIFICACION", tipoidentificacion)
            AgregarParametroNulo(cmd, "@CODTIPOOPERACIONDE", codtipooperacionDe)
            AgregarParametroNulo(cmd, "@EMAIL2", Email2)
            AgregarParametroNulo(cmd, "@EMAILSET", EmailSet)
            AgregarParametroNulo(cmd, "@NUMEROCASA", Nrocasa)
            AgregarParametroNulo(cmd, "@CODCIUDADDE", CiudadSet)

            If fechaNac <> "" Then
                sql = sql + "UPDATE CLIENTES SET FECHANACIMIENTO = @FECHANACIMIENTO " & _
                            "WHERE CODCLIENTE = @CODIGO "
                AgregarParametro(cmd, "@FECHANACIMIENTO", fechaNac)
            End If

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("Clientes",
                                    "Codigo = " & numcliente & " DNI = " & dni,
                                    apellido & " " & nombre,
                                    1, 0, 0,
                                    codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarCliente")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal numCliente As String, ByVal nombre As String,
                              ByVal apellido As String, ByVal codtipocliente As String, ByVal fechaingreso As String,
                              ByVal fechanac As String, ByVal dni As String, ByVal ruc As String, ByVal exento As String,
                              ByVal inactivo As String, ByVal tipocliente As String, ByVal direccion As String,
                              ByVal direnvio As String, ByVal codciudad As String, ByVal telefono As String,
                              ByVal celular As String, ByVal fax As String, ByVal mail As String, ByVal web As String,
                              ByVal codcobrador As String, ByVal codvendedor As String, ByVal codcomision As String,
                              ByVal limitecredito As String, ByVal diasvencimiento As String, ByVal porcentaje As String,
                              ByVal codcuenta As String, ByVal condicionvta As String, ByVal obs As String,
                              ByVal codSucursal As String, ByVal listaprecio As String, ByVal codzona As String,
                               ByVal barrio As String, ByVal codchofer As String, ByVal codUsuario As Long,
                              ByVal codEmpresa As Long, ByVal codRuta As String, ByVal codRubroCliente As String,
                             ByVal mayorista As Short, ByVal permitirdescuento As Short, ByVal Secuencia As String,
                             ByVal Lunes As String, ByVal Martes As String, ByVal Miercoles As String, ByVal Jueves As String,
                             ByVal Viernes As String, ByVal Sabado As String, ByVal Domingo As String, ByVal tipoIdentificacion As String,
                             ByVal _limiteAnterior As String, ByVal codTipoOperacionDe As String, ByVal Email2 As String,
                             ByVal EmailSet As String, ByVal Nrocasa As String, ByVal CiudadSet As String, ByVal Juridica As Byte) As Boolean
        If Val(codcuenta) = 0 Then
            codcuenta = "NULL"
        End If

        If Val(tipoIdentificacion) = 0 Then
            tipoIdentificacion = "NULL"
        End If
        If Lunes = -1 Then Lunes = 1
        If Martes = -1 Then Martes = 1
        If Miercoles = -1 Then Miercoles = 1
        If Jueves = -1 Then Jueves = 1
        If Viernes = -1 Then Viernes = 1
        If Sabado = -1 Then Sabado = 1
        If Domingo = -1 Then Domingo = 1
        Dim Frecuencia As String
        Frecuencia = Lunes & Martes & Miercoles & Jueves & Viernes & Sabado & Domingo

        If Val(Secuencia) = 0 Then
            Secuencia = "NULL"
        End If

        If Val(codtipocliente) = 0 Then
            codtipocliente = "NULL"
        End If

        If Val(codcobrador) = 0 Then
            codcobrador = "NULL"
        End If

        If Val(codvendedor) = 0 Then
            codvendedor = "NULL"
        End If

        If Val(codchofer) = 0 Then
            codchofer = "NULL"
        End If


        If Val(codSucursal) = 0 Then
            codSucursal = "NULL"
        End If

        If Val(codciudad) = 0 Then
            codciudad = "NULL"
        End If

        If Val(codzona) = 0 Then
            codzona = "NULL"
        End If

        If Val(codRuta) = 0 Then
            codRuta = "NULL"
        End If


        If codcomision = "" Then    '0
            codcomision = "NULL"
        End If

        If exento = -1 Then
            exento = 1
        End If

        If inactivo = -1 Then
            inactivo = 1
        End If

        If tipocliente = -1 Then
            tipocliente = 1
        End If

        If Val(codRubroCliente) = 0 Then
            codRubroCliente = "NULL"
        End If

        If mayorista = -1 Then
            mayorista = 1
        End If

        If permitirdescuento = -1 Then
            permitirdescuento = 1
        End If


        If Val(codTipoOperacionDe) = 0 Then
            codTipoOperacionDe = "NULL"
        End If

        If Email2 = "" Then
            Email2 = "NULL"
        End If

        If EmailSet = "" Then
            EmailSet = "NULL"
        End If


        If Val(CiudadSet) = 0 Then
            CiudadSet = "NULL"
        End If


        If Nrocasa = "" Then
            Nrocasa = "NULL"
        End If

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarCliente")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "UPDATE CLIENTES SET NOMBRE = @NOMBRE, APELLIDO = @APELLIDO, CODTIPOCLIENTE = @CODTIPOCLIENTE, " & _
                  "FECHAINGRESO = @FECHAINGRESO, FECHANACIMIENTO = NULL, NUMCEDULA = @NUMCEDULA, RUC = @RUC, CLIENTEEXENTO = @CLIENTEEXENTO,  ESTADOCLIENTE = @ESTADOCLIENTE , " & _
                  "DIRECCION = @DIRECCION, DIRENVIO = @DIRENVIO, CODZONA = @CODZONA, " & _
                  "TELEFONO = @TELEFONO, CELULAR = @CELULAR, FAX = @FAX, " & _
                  "EMAIL = @EMAIL, WEB = @WEB, CODCOBRADOR = @CODCOBRADOR, " & _
                  "CODVENDEDOR = @CODVENDEDOR, CODIGOCOMISION = @CODIGOCOMISION, LIMCREDITO = @LIMCREDITO, " & _
                  "DIASVENCIMIENTO = @DIASVENCIMIENTO, PORCENTAJE = @PORCENTAJE, CODPLANCUENTA = @CODPLANCUENTA, " & _
                  "CONDICIONVENTA = @CONDICIONVENTA, OBSERVACION = @OBSERVACION,  CODSUCURSAL = @CODSUCURSAL, " & _
                  "CODLISTA = @CODLISTA, CODCIUDAD = @CODCIUDAD, BARRIO = @BARRIO,  CODCHOFER = @CODCHOFER, " & _
                  "TIPOCLIENTE  =  @TIPOCLIENTE , " & _
                  "CODUSUARIO = " & codUsuario & ", CODEMPRESA = " & codEmpresa & ", FECGRA = GETDATE(), " & _
                  "CODRUTA = @CODRUTA, CODRUBROCLIENTE = @CODRUBROCLIENTE, SECUENCIA = @SECUENCIA, " & _
                  "FRECUENCIA = @FRECUENCIA, MAYORISTA = " & mayorista & ", DESCUENTOPERMISO = " & permitirdescuento & ", " & _
                  "CODIDENTIFICACION = @CODIDENTIFICACION, CODTIPOOPERACIONDE = @CODTIPOOPERACIONDE," &
                  " EMAIL2 = @EMAIL2, EMAILSET = @EMAILSET, NUMEROCASA = @NUMEROCASA, CODCIUDADDE = @CODCIUDADDE, JURIDICA = " & Juridica & " " &
                  "WHERE CODCLIENTE = " & codigo & " " & vbCrLf


            cmd.Parameters.Clear()
            AgregarParametro(cmd, "@NOMBRE", nombre)
            AgregarParametro(cmd, "@APELLIDO", apellido)
            AgregarParametroNulo(cmd, "@CODTIPOCLIENTE", codtipocliente)
            AgregarParametro(cmd, "@FECHAINGRESO", fechaingreso)
            AgregarParametro(cmd, "@NUMCEDULA", dni)
            AgregarParametro(cmd, "@RUC", ruc)
            AgregarParametro(cmd, "@CLIENTEEXENTO", exento)
            AgregarParametro(cmd, "@ESTADOCLIENTE", inactivo)
            AgregarParametro(cmd, "@DIRECCION", direccion)
            AgregarParametro(cmd, "@DIRENVIO", direnvio)
            AgregarParametroNulo(cmd, "@CODZONA", codzona)
            AgregarParametro(cmd, "@TELEFONO", telefono)
            AgregarParametro(cmd, "@CELULAR", celular)
            AgregarParametro(cmd, "@FAX", fax)
            AgregarParametro(cmd, "@EMAIL", mail)
            AgregarParametro(cmd, "@WEB", web)
            AgregarParametroNulo(cmd, "@CODCOBRADOR", codcobrador)
            AgregarParametroNulo(cmd, "@CODVENDEDOR", codvendedor)
            AgregarParametroNulo(cmd, "@CODIGOCOMISION", codcomision)
            AgregarParametro(cmd, "@LIMCREDITO", limitecredito)
            AgregarParametro(cmd, "@DIASVENCIMIENTO", diasvencimiento)
            AgregarParametro(cmd, "@PORCENTAJE", porcentaje)
            AgregarParametroNulo(cmd, "@CODPLANCUENTA", codcuenta)
            AgregarParametro(cmd, "@CONDICIONVENTA", condicionvta)
            AgregarParametro(cmd, "@OBSERVACION", obs)
            AgregarParametroNulo(cmd, "@CODSUCURSAL", codSucursal)
            AgregarParametro(cmd, "@CODLISTA", listaprecio)
            AgregarParametroNulo(cmd, "@CODCIUDAD", codciudad)
            AgregarParametro(cmd, "@BARRIO", barrio)
            AgregarParametroNulo(cmd, "@CODCHOFER", codchofer)
            AgregarParametro(cmd, "@TIPOCLIENTE", tipocliente)
            AgregarParametroNulo(cmd, "@CODRUTA", codRuta)
            AgregarParametroNulo(cmd, "@CODRUBROCLIENTE", codRubroCliente)
            AgregarParametroNulo(cmd, "@SECUENCIA", Secuencia)
            AgregarParametro(cmd, "@FRECUENCIA", Frecuencia)
            AgregarParametroNulo(cmd, "@CODIDENTIFICACION", tipoIdentificacion)
            AgregarParametroNulo(cmd, "@CODTIPOOPERACIONDE", codTipoOperacionDe)
            AgregarParametroNulo(cmd, "@EMAIL2", Email2)
            AgregarParametroNulo(cmd, "@EMAILSET", EmailSet)
            AgregarParametroNulo(cmd, "@NUMEROCASA", Nrocasa)
            AgregarParametroNulo(cmd, "@CODCIUDADDE", CiudadSet)

            If fechanac <> "" Then
                sql = sql + "UPDATE CLIENTES SET FECHANACIMIENTO = @FECHANACIMIENTO " & _
                            "WHERE CODCLIENTE = " & codigo & " "
                AgregarParametro(cmd, "@FECHANACIMIENTO", fechanac)
            End If

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("Clientes",
                                    "Codigo = " & numCliente & " DNI = " & dni,
                                    apellido & " " & nombre & " -LIMITE CREDITO ANTERIOR: " & _limiteAnterior & " -ACTUAL: " & limitecredito,
                                    0, 1, 0,
                                    codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarCliente")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal numCliente As String, ByVal nombre As String,
                             ByVal apellido As String, ByVal dni As String, ByVal ruc As String, ByVal codUsuario As Long,
                             ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarCliente")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM CLIENTES " & _
                  "WHERE CODCLIENTE = " & codigo & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Clientes",
                                    "Codigo = " & numCliente & " DNI = " & dni,
                                    apellido & " " & nombre,
                                    0, 0, 1,
                                    codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarCliente")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try

            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()

        ser.Abrir(sqlc)

        da = New SqlClient.SqlDataAdapter

        sql = ""
        sql = "SELECT CODCLIENTE " & _
              "FROM CLIENTES " & _
              "WHERE CODEMPRESA = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        sql = " SELECT C.CODCLIENTE, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, " & _
              " RTRIM(C.NOMBRE) AS NOMBRE, RTRIM(C.APELLIDO) AS APELLIDO, " & _
              " RTRIM(C.NUMCEDULA) AS NUMCEDULA, RTRIM(C.RUC) AS RUC, " & _
              " RTRIM(C.DIRECCION) AS DIRECCION, RTRIM(C.DIRENVIO) AS DIRENVIO, " & _
              " ISNULL(P.CODPLANCUENTA, 0) AS CUENTACLIENTE, " & _
              " ISNULL(RTRIM(P.NUMPLANCUENTA), '') AS NUMPLANCUENTACLIENTE, " & _
              " ISNULL(RTRIM(P.DESPLANCUENTA), '') AS DESPLANCUENTACLIENTE, " & _
              " ISNULL(RTRIM(C.BARRIO),'') AS BARRIO, ISNULL(Z.CODZONA, 0) AS CODZONA, " & _
              " ISNULL(CC.CODCIUDAD, 0) AS CODCIUDAD, " & _
              " ISNULL(RTRIM(Z.NUMZONA), '') AS NUMZONA, " & _
              " ISNULL(RTRIM(Z.DESZONA), '') AS DESZONA, " & _
              " ISNULL(C.CODCOBRADOR, 0) AS CODCOBRADOR, " & _
              " ISNULL(RTRIM(CO.NUMCOBRADOR), '') AS NUMCOBRADOR, " & _
              " ISNULL(RTRIM(CO.DESCOBRADOR), '') AS DESCOBRADOR, " & _
              " ISNULL(C.CODVENDEDOR, 0) AS CODVENDEDOR, " & _
              " ISNULL(RTRIM(VE.NUMVENDEDOR), '') AS NUMVENDEDOR, " & _
              " ISNULL(RTRIM(VE.DESVENDEDOR), '') AS DESVENDEDOR, " & _
              " ISNULL(CH.CODCHOFER, 0) AS CODCHOFER, " & _
              " ISNULL(RTRIM(CH.NUMCHOFER), '') AS NUMCHOFER, " & _
              " ISNULL(RTRIM(CH.DESCHOFER), '') AS DESCHOFER, " & _
              " ISNULL(RU.CODRUTA, 0) AS CODRUTA, " & _
              " ISNULL(RTRIM(RU.NUMRUTA), '') AS NUMRUTA, " & _
              " ISNULL(RTRIM(RU.DESRUTA), '') AS DESRUTA, " & _
              " ISNULL(TI.CODTIPOCLIENTE, 0) AS CODTIPOCLIENTE, " & _
              " ISNULL(RTRIM(TI.NUMTIPOCLIENTE), '') AS NUMTIPOCLIENTE, " & _
              " ISNULL(RTRIM(TI.DESTIPOCLIENTE), '') AS DESTIPOCLIENTE, " & _
              " ISNULL(E.CODEJECUTIVOCTA, 0) AS CODEJECUTIVOCTA, " & _
              " ISNULL(RTRIM(E.NUMEJECUTIVO), '') AS NUMEJECUTIVOCTA, " & _
              " ISNULL(RTRIM(E.DESEJECUTIVO), '') AS DESEJECUTIVOCTA, " & _
              " ISNULL(RTRIM(C.NUMEROTOL), '') AS TOL, " & _
              " ISNULL(C.CLIENTEEXENTO, 0) AS EXENTO, " & _
              " ISNULL(C.ESTADOCLIENTE, 0) AS ESTADOCLIENTE, " & _
              " ISNULL(C.TIPOCLIENTE, 0) AS TIPOCLIENTE, " & _
              " ISNULL(S.CODSUCURSAL, 0) AS CODSUCURSAL, " & _
              " ISNULL(RTRIM(S.NUMSUCURSAL), '') AS NUMSUCURSAL, " & _
              " ISNULL(RTRIM(S.DESSUCURSAL), '') AS DESSUCURSAL, " & _
              " RTRIM(C.TELEFONO) AS TELEFONO, RTRIM(C.CELULAR) AS CELULAR, RTRIM(C.FAX) AS FAX, " & _
              " RTRIM(C.EMAIL) AS EMAIL, RTRIM(C.WEB) AS WEB, " & _
              " C.LIMCREDITO AS CREDITO, C.PORCENTAJE AS PORCENTAJE, DIASVENCIMIENTO AS VENCIMIENTO, " & _
              " RTRIM(C.OBSERVACION) AS OBSERVACION, RTRIM(CONDICIONVENTA) AS CONDICIONVENTA, " & _
              " RTRIM(CONVERT(VARCHAR(10),C.FECHAINGRESO,103)) AS FECHAINGRESO, " & _
              " ISNULL(CONVERT(VARCHAR(10), C.FECHANACIMIENTO, 103), '') AS FECHANACIMIENTO, " & _
              " ISNULL(C.CODLISTA,0) AS CODLISTA, ISNULL(RTRIM(TL.NUMLISTA),'') " & _
              " AS NUMLISTA, " & _
              " ISNULL(RTRIM(TL.DESLISTA),'') AS DESLISTA, " & _
              " ISNULL(RC.CODRUBROCLIENTE, 0) AS CODRUBROCLIENTE, " & _
              " ISNULL(RTRIM(RC.NUMRUBROCLIENTE), '') AS NUMRUBROCLIENTE, " & _
              " ISNULL(RTRIM(RC.DESRUBROCLIENTE), '') AS DESRUBROCLIENTE, " & _
              " ISNULL(C.MAYORISTA, 0) AS MAYORISTA, " & _
              " ISNULL(C.DESCUENTOPERMISO, 0) AS DESCUENTOPERMISO, " & _
              " ISNULL(C.SECUENCIA, 0) AS SECUENCIA, " & _
              " ISNULL(CAST((SUBSTRING(RTRIM(LTRIM(C.FRECUENCIA)),1,1)) AS TINYINT),0) AS LUNES, " & _
              " ISNULL(CAST((SUBSTRING(RTRIM(LTRIM(C.FRECUENCIA)),2,1)) AS TINYINT),0) AS MARTES, " & _
              " ISNULL(CAST((SUBSTRING(RTRIM(LTRIM(C.FRECUENCIA)),3,1)) AS TINYINT),0) AS MIERCOLES, " & _
              " ISNULL(CAST((SUBSTRING(RTRIM(LTRIM(C.FRECUENCIA)),4,1)) AS TINYINT),0) AS JUEVES, " & _
              " ISNULL(CAST((SUBSTRING(RTRIM(LTRIM(C.FRECUENCIA)),5,1)) AS TINYINT),0) AS VIERNES, " & _
              " ISNULL(CAST((SUBSTRING(RTRIM(LTRIM(C.FRECUENCIA)),6,1)) AS TINYINT),0) AS SABADO, " & _
              " ISNULL(CAST((SUBSTRING(RTRIM(LTRIM(C.FRECUENCIA)),7,1)) AS TINYINT),0) AS DOMINGO, " & _
              " ISNULL((TID.CODIDENTIFICACION), 0) AS TIPOIDENTIFICACION, RTRIM(isnull(TID.DESCRIPCION,'NO ASIGNADO')) AS DESCRIPCION, " & vbCrLf &
              " ISNULL(RTRIM(C.EMAIL2), '') AS EMAIL2, ISNULL(RTRIM(C.EMAILSET), '') AS EMAILSET, " & vbCrLf &
              " ISNULL(C.JURIDICA, 0) AS JURIDICA, " & vbCrLf &
              " ISNULL(TODE.CODTIPOOPERACIONDE, 0) AS TIPOOPERACION, RTRIM(ISNULL(TODE.DESTIPOOPERACIONDE, 'NO ASIGNADO')) AS DESCRIPCIONDE, " &
              " ISNULL(CDE.CODCIUDADDE, 0) AS CIUDADDE, ISNULL(CDE.DESCIUDADDE, '') + ' \ ' +" &
              " ISNULL(CDE.DESDISTRITO, '') + ' \ ' + ISNULL(CDE.DESDEPARTAMENTO, '') AS DESCIUDADDE," &
              " C.NUMEROCASA AS NROCASA " &
              " FROM CLIENTES C LEFT JOIN PLANCUENTAS P ON C.CODPLANCUENTA = P.CODPLANCUENTA " & _
              " LEFT OUTER JOIN ZONA Z ON C.CODZONA = Z.CODZONA " & _
              " LEFT OUTER JOIN CIUDAD CC ON C.CODCIUDAD = CC.CODCIUDAD " & _
              " LEFT OUTER JOIN COBRADOR CO ON C.CODCOBRADOR = CO.CODCOBRADOR " & _
              " LEFT OUTER JOIN VENDEDOR VE ON C.CODVENDEDOR = VE.CODVENDEDOR " & _
              " LEFT OUTER JOIN TIPOCLIENTE TI ON C.CODTIPOCLIENTE = TI.CODTIPOCLIENTE " & _
              " LEFT OUTER JOIN EJECUTIVOCTA E ON C.CODEJECUTIVOCTA = E.CODEJECUTIVOCTA " & _
              " LEFT OUTER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL " & _
              " LEFT OUTER JOIN TIPOLISTA TL ON C.CODLISTA = TL.CODLISTA " & _
              " LEFT OUTER JOIN CHOFERES CH ON C.CODCHOFER = CH.CODCHOFER " & _
              " LEFT OUTER JOIN RUTAS RU ON C.CODRUTA = RU.CODRUTA " & _
              " LEFT OUTER JOIN RUBROCLIENTE RC ON C.CODRUBROCLIENTE = RC.CODRUBROCLIENTE " & _
              " LEFT OUTER JOIN TIPOIDENTIFICACION TID ON c.CODIDENTIFICACION = TID.CODIDENTIFICACION " & vbCrLf &
              " LEFT OUTER JOIN TIPOOPERACIONDE TODE ON C.CODTIPOOPERACIONDE = TODE.CODTIPOOPERACIONDE" & vbCrLf &
              " LEFT OUTER JOIN CIUDADDE CDE ON C.CODCIUDADDE = CDE.CODCIUDADDE" & vbCrLf &
              " WHERE C.CODCLIENTE = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDescripcion
    End Function

    Public Function Zona(ByVal codEmpresa As Long) As DataTable
        dtZona.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT (RTRIM(C.DESCIUDAD)+' / '+RTRIM(Z.DESZONA)+' / '+RTRIM(D.DESDEPARTAMENTO)+' / '+RTRIM(P.DESPAIS)) AS DESCRIPCION, " & _
              " C.CODCIUDAD AS CODIGO  FROM ZONA Z " & _
              " INNER JOIN DEPARTAMENTO D ON Z.CODDEPARTAMENTO = D.CODDEPARTAMENTO " & _
              " INNER JOIN PAIS P ON D.CODPAIS = P.CODPAIS " & _
              " INNER JOIN CIUDAD C ON Z.CODZONA = C.CODZONA " & _
              " WHERE Z.CODEMPRESA = " & codEmpresa & " " & _
              " ORDER BY C.DESCIUDAD "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtZona)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtZona
    End Function

    Public Function UltimoNumero(ByVal codEmpresa As Long) As String
        ser.Abrir(sqlc)

        Dim _ultimo As Long

        sql = ""
        sql = "SELECT ISNULL(MAX(CAST(NUMCLIENTE AS NUMERIC(10))), 0) AS ULTIMO " & _
              "FROM CLIENTES " & _
              "WHERE ISNUMERIC(NUMCLIENTE) = 1 " & _
              "AND CODEMPRESA = " & codEmpresa & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            dr = cmd.ExecuteReader
            While dr.Read
                _ultimo = dr("ULTIMO")
            End While
        Catch ex As Exception
            Throw
        Finally
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try

        Return _ultimo
    End Function

    Public Function CargoContacto(ByVal codcliente As Long, ByVal codempresa As Long) As DataTable
        dtContacto.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT ISNULL(N.NUMCONTACTO,'') AS CODIGO, " & _
              "ISNULL(N.DESNOMBRECONTACTO2,'') AS NOMBRE, " & _
              "ISNULL(CA.DESCARGO,'') AS CARGO " & _
              "FROM NOMBRECONTACTO2 N, CARGOCONTACTO CA " & _
              "WHERE N.CODEMPRESA = " & codempresa & " " & _
              "AND N.CODCARGO = CA.CODCARGO " & _
              "AND N.CODCLIENTE = " & codcliente & " " & _
              "ORDER BY N.DESNOMBRECONTACTO2"

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtContacto)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtContacto
    End Function

    Public Function DatosCtaCte(ByVal codcliente As Long, ByVal codempresa As Long) As DataTable
        dtDatos.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT ISNULL(C.CODCLIENTE,'') AS CODIGO, " & _
              "ISNULL(B.DESBANCO,'') AS BANCO, " & _
              "ISNULL(C.TITULAR,'') AS TITULAR, " & _
              "ISNULL(C.NUMCUENTA,'') AS CUENTA " & _
              "FROM CLIENTESCTABANCARIA C " & _
              "INNER JOIN BANCO B ON C.CODBANCO = B.CODBANCO " & _
              "WHERE C.CODEMPRESA = " & codempresa & "  " & _
              "AND C.CODCLIENTE = " & codcliente & " " & _
              "ORDER BY BANCO "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDatos)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDatos
    End Function
    Public Function InsertarMostrador(ByVal numcliente As String, ByVal nombre As String, ByVal apellido As String, ByVal usugra As Integer, ByVal codempresa As Integer, ByVal codplancuenta As String, ByVal codzona As Integer, ByVal codcobrador As Integer, ByVal codvendedor As Integer, ByVal codtipocliente As Integer, ByVal numcedula As String, ByVal ruc As String, ByVal direccion As String, ByVal telefono As String, ByVal email As String, ByVal celular As String, ByVal fax As String, ByVal web As String, ByVal limcredito As String, ByVal fechaingreso As String, ByVal porcentaje As String, ByVal observacion As String, ByVal diasVencimiento As Integer, ByVal condicionVenta As String, ByVal CODLISTA As Long, ByVal CODRUTA As Long, ByVal codchofer As Long, codrubroCliente As Long, ByVal mayorista As Short, ByVal Secuencia As String, ByVal Lunes As String, ByVal Martes As String, ByVal Miercoles As String, ByVal Jueves As String, ByVal Viernes As String, ByVal Sabado As String, ByVal Domingo As String, ByVal correo As String, ByVal Juridica As Byte) As Integer
        'Declaracion de variables
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim clienteNuevo As Integer

        Dim cmd = cnn.CreateCommand

        Dim resultado As Long

        resultado = sentFuncion.MaximoMas1("codcliente", "Clientes", cnn)

        'si no eligio una cuenta se pasa null a la BD
        If Val(codplancuenta) = 0 Then
            codplancuenta = "NULL"
        End If

        If mayorista = -1 Then
            mayorista = 1
        End If


        If correo = "" Then
            correo = "NULL"
        End If

        'se obtiene la fecha y la hora actual en formato Paraguay de tipo Date
        b = Date.Parse(Now, formato)
        'se convierte y se almacena en una variable tipo String
        strFecha = b

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ClientesInsertar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Dim Frecuencia As String
        If porcentaje.Trim = "" Then
            porcentaje = 0
        End If

        If Lunes = -1 Then Lunes = 1
        If Martes = -1 Then Martes = 1
        If Miercoles = -1 Then Miercoles = 1
        If Jueves = -1 Then Jueves = 1
        If Viernes = -1 Then Viernes = 1
        If Sabado = -1 Then Sabado = 1
        If Domingo = -1 Then Domingo = 1
        Frecuencia = Lunes & Martes & Miercoles & Jueves & Viernes & Sabado & Domingo
        'armado de sentencia sql para el insert.
        Try

            sql = ""
            sql = "INSERT INTO clientes(CODCLIENTE, NUMCLIENTE, NOMBRE, APELLIDO, CODUSUARIO," +
                  " CODEMPRESA, CODPLANCUENTA, CODZONA, CODRUTA, CODCOBRADOR, CODVENDEDOR," +
                  " CODTIPOCLIENTE, NUMCEDULA, RUC, DIRECCION, TELEFONO, CELULAR, FAX, EMAIL, WEB, " +
                  "LIMCREDITO, FECHAINGRESO, FECGRA, PORCENTAJE, OBSERVACION, DIASVENCIMIENTO, " +
                  "CONDICIONVENTA, CODLISTA, CODCHOFER, CODRUBROCLIENTE, " &
                  "MAYORISTA, SECUENCIA, FRECUENCIA, EMAIL2, EMAILSET, JURIDICA, ESTADOCLIENTE) " &
                  " VALUES (" & resultado.ToString & ", @NUMCLIENTE, @NOMBRE, @APELLIDO, " &
                  usugra & "," & codempresa.ToString & ", @CODPLANCUENTA, " & codzona.ToString & ", " &
                  CODRUTA.ToString & ", " &
                  codcobrador.ToString & ", " & codvendedor.ToString & ", " & codtipocliente.ToString & " , " &
                  "@NUMCEDULA, @RUC,@DIRECCION,@TELEFONO,@CELULAR,@FAX,  @CORREO,@WEB, @LIMCREDITO,  @FECHAINGRESO,'" & strFecha & " ', @PORCENTAJE, @OBSERVACION, " & diasVencimiento & ", @CONDICIONVENTA, " & CODLISTA & ", " & codchofer & ", " & codrubroCliente.ToString & ", " & mayorista.ToString & ", @SECUENCIA, @FRECUENCIA, @CORREO, @CORREO, " & Juridica & ",0 )"

            cmd.Parameters.Clear()
            AgregarParametro(cmd, "@NUMCLIENTE", numcliente)
            AgregarParametro(cmd, "@NOMBRE", nombre)
            AgregarParametro(cmd, "@APELLIDO", apellido)
            AgregarParametroNulo(cmd, "@CODPLANCUENTA", codplancuenta)
            AgregarParametro(cmd, "@NUMCEDULA", numcedula)
            AgregarParametro(cmd, "@RUC", ruc)
            AgregarParametro(cmd, "@DIRECCION", direccion)
            AgregarParametro(cmd, "@TELEFONO", telefono)
            AgregarParametro(cmd, "@CELULAR", celular)
            AgregarParametro(cmd, "@FAX", fax)
            AgregarParametroNulo(cmd, "@CORREO", correo)
            AgregarParametro(cmd, "@WEB", web)
            AgregarParametro(cmd, "@LIMCREDITO", limcredito)
            AgregarParametro(cmd, "@FECHAINGRESO", fechaingreso)
            AgregarParametro(cmd, "@PORCENTAJE", porcentaje)
            AgregarParametro(cmd, "@OBSERVACION", observacion)
            AgregarParametro(cmd, "@CONDICIONVENTA", condicionVenta)
            AgregarParametro(cmd, "@SECUENCIA", Secuencia)
            AgregarParametro(cmd, "@FRECUENCIA", Frecuencia)

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            clienteNuevo = resultado
        Catch SQLexc As Exception
            MsgBox(SQLexc.ToString)

            Try
                myTrans.Rollback("ClientesInsertar")
            Catch ex As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            clienteNuevo = 0
        Finally
            'Cerramos la conexión después de realizar las operaciones.
            ser.Cerrar(cnn)
        End Try
        Return clienteNuevo
    End Function
    Public Function InsertarClienteVendedor(ByVal codCliente As Long, CodVendedor As Long, ByVal codUsuario As Long,
                               ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarTipoCliente")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "INSERT INTO CLIENTEVENDEDOR(CODCLIENTE, CODVENDEDOR, CODUSUARIO, CODEMPRESA, FECGRA) " & _
                    "VALUES( '" & codCliente & "', '" & CodVendedor & "','" & codUsuario & "', " &
                     " '" & codEmpresa & "', GETDATE())"

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            auditoria.InsertarTabla("Cliente Vendedor",
                                    CStr(codCliente),
                                    CStr(CodVendedor),
                                    1, 0, 0,
                                    codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarTipoCliente")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function ModificarClienteVendedor(ByVal codCliente As Long, CodVendedor As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarClienteVendedor")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "UPDATE CLIENTEVENDEDOR " & _
                  "SET CODCLIENTE = " & codCliente & ", " & _
                  "CODVENDEDOR = " & CodVendedor & ", " & _
                  "FECGRA = dfGETDATE() " & _
                  "WHERE CODEMPRESA = " & codEmpresa & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Tipo de Cliente",
                                    CStr(codCliente),
                                    CStr(CodVendedor),
                                    0, 1, 0,
                                    "", codEmpresa, cmd)
            myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarClienteVendedor")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function ExisteClienteVendedor(CodCliente As String, codVendedor As Long, ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        sql = "select case " & vbCrLf & _
"WHEN ( SELECT count(*) FROM CLIENTEVENDEDOR WHERE CODEMPRESA =" & Codigo_Empresa & " AND CODCLIENTE= @CODCLIENTE " & _
"AND CODVENDEDOR =" & codVendedor & " ) = 0  then 'False' " & vbCrLf & _
"WHEN ( SELECT count(*) FROM CLIENTEVENDEDOR WHERE CODEMPRESA =" & Codigo_Empresa & " AND CODCLIENTE=  @CODCLIENTE AND CODVENDEDOR =" & codVendedor & " ) <> 0  then 'True' " & vbCrLf & _
"end as Existe " & vbCrLf
        Try

            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            AgregarParametro(cmd, "@CODCLIENTE", CodCliente)
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                If dr("Existe") = "True" Then
                    Return True
                Else
                    Return False
                End If

            Catch
            Finally
                dr.Close()
                ser.Cerrar(sqlc)
            End Try


        Finally
            cmd.Parameters.Clear()
        End Try
    End Function
    Function EliminarVendedor(ByVal codigoVendedor As Long, codigocliente As Long, ByVal codUsuario As Long,
                               ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarCliente")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM CLIENTEVENDEDOR " & _
                  "WHERE CODVENDEDOR = " & codigoVendedor & " AND CODCLIENTE= " & codigocliente & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarCliente")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try

            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function CargarClienteVendedor(ByVal codcliente As Long, EmpCodigo As Long) As DataTable
        dtClienteVendedor.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT VE.CODVENDEDOR CODVENDEDOR,RTRIM(VE.NUMVENDEDOR) CODIGO,RTRIM(VE.DESVENDEDOR) AS VENDEDOR, " & vbCrLf & _
              "RTRIM(TVE.DESTIPOVENDEDOR) TIPOVENDEDOR,RTRIM(TVE.NUMTIPOVENDEDOR) NUMTIPOVENDEDOR,TVE.CODTIPOVENDEDOR CODTIPOVENDEDOR" & vbCrLf & _
              "FROM CLIENTEVENDEDOR CVE" & vbCrLf & _
              "INNER JOIN VENDEDOR VE ON VE.CODVENDEDOR = CVE.CODVENDEDOR" & vbCrLf & _
              "INNER JOIN TIPOVENDEDOR TVE ON TVE.CODTIPOVENDEDOR= VE.CODTIPOVENDEDOR" & vbCrLf & _
              "WHERE CVE.CODCLIENTE = " & codcliente & "  " & vbCrLf & _
              "And CVE.CODEMPRESA = " & EmpCodigo & "" & vbCrLf & _
              "ORDER BY CODIGO "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtClienteVendedor)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtClienteVendedor
    End Function
    Public Function DsRecorrerCodigoVendedor(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        da = New SqlClient.SqlDataAdapter
        sql = ""
        sql = "SELECT CODCLIENTE " &
              "FROM CLIENTEVENDEDOR " &
              "WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo
    End Function
    Public Function DsRecorrerDescripcionClienteVendedor(ByVal codigo_de_busqueda As Long, empcodigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "select RTRIM(CLI.CODCLIENTE) AS CODCLIENTE," & vbCrLf &
            "RTRIM(CLI.NUMCLIENTE) AS NUMCLIENTE," & vbCrLf &
            "RTRIM(CLI.NOMBRE) AS NOMBRE," & vbCrLf &
            " RTRIM(CLI.APELLIDO) AS APELLIDO," & vbCrLf &
            "ISNULL(RUC,NUMCEDULA) AS RUC," & vbCrLf &
            "RTRIM(VE.DESVENDEDOR) AS VENDEDOR," & vbCrLf &
            "RTRIM(VE.NUMVENDEDOR) AS NUMVENDEDOR," & vbCrLf &
            "RTRIM(VE.CODVENDEDOR) AS CODVENDEDOR " & vbCrLf &
            "from CLIENTEVENDEDOR CLIV" & vbCrLf &
            "INNER JOIN CLIENTES CLI ON CLI.CODCLIENTE = CLIV.CODCLIENTE" & vbCrLf &
            "INNER JOIN VENDEDOR VE ON VE.CODVENDEDOR = CLIV.CODVENDEDOR" & vbCrLf &
            " WHERE CLI.CODCLIENTE  = " & codigo_de_busqueda & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDescripcion
    End Function
    Public Function EliminarTodo(ByVal CodCliente As Long, codigo_usuario As Long, Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "Eliminar")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM CLIENTEVENDEDOR " &
                  "WHERE CODCLIENTE=" & CodCliente & " AND CODEMPRESA=" & Codigo_Empresa & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            auditoria.InsertarTabla("Vendedor",
                                    "Cliente: " & funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTE", "CODCLIENTE", CodCliente, Codigo_Empresa),
                                    "Todas las listas que tiene el producto",
                                    0, 0, 1,
                                    codigo_usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("Eliminar")
            Catch SQLExcec As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function CargarBuscadorGrilla(ByVal nombre_tabla As String, ByVal nombre_codigo As String,
                                         ByVal nombre_numcodigo As String, ByVal nombre_descripcion As String,
        ByVal EmpCodigo As String, ByVal Orden As Integer, Optional ByVal sentencia_where As String = "", Optional ByVal groupby As String = "", Optional ByVal having As String = "", Optional ByVal ordenby As String = "", Optional ByVal Campo1 As String = "", Optional ByVal Campo2 As String = "", Optional ByVal Campo3 As String = "", Optional ByVal Campo4 As String = "") As DataTable

        dt = New DataTable("dtResultado")
        Try
            dt.Rows.Clear()
            ser = New BD.ABD
            cnn = ser.Abrir
            sql = ""
            sql = "SELECT " + nombre_codigo + " AS CODIGO, " + nombre_numcodigo + " AS NUMCODIGO, " +
                  " RTRIM(" + nombre_descripcion + ") AS DESCRIPCION"
            If Campo1.Trim <> "" Then
                sql = sql + ", " + Campo1.Trim() + " AS CAMPO1 "
            End If

            If Campo2.Trim <> "" Then
                sql = sql + ", " + Campo2.Trim() + " AS CAMPO2 "
            End If

            If Campo3.Trim <> "" Then
                sql = sql + ", " + Campo3.Trim() + " AS CAMPO3 "
            End If

            If Campo4.Trim <> "" Then
                sql = sql + ", " + Campo4.Trim() + " AS CAMPO4 "
            End If

            sql = sql + " FROM " + nombre_tabla + " "
            If sentencia_where.Trim = "" Then
                sql = sql + " WHERE CODEMPRESA =" + EmpCodigo + " "
            Else
                sql = sql + " WHERE " + sentencia_where + " " + EmpCodigo + " "
            End If

            If groupby.Trim <> "" Then
                sql = sql + " GROUP BY " + groupby
            End If
            If having.Trim <> "" Then
                sql = sql + " HAVING " + having
            End If

            Select Case Orden
                Case 0
                    sql = sql & " ORDER BY NUMCODIGO "
                Case 1
                    sql = sql & " ORDER BY DESCRIPCION "
                Case 2
                    sql = sql & " ORDER BY CAMPO1 "
                Case 3
                    sql = sql & " ORDER BY CAMPO2 "
                Case 4
                    sql = sql & " ORDER BY CAMPO3 "
                Case 5
                    sql = sql & " ORDER BY CAMPO4 "
            End Select
            da = New SqlDataAdapter(sql, cnn)
            da.Fill(dt)
            Return dt

        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            dt.Dispose()
            If cnn IsNot Nothing Then ser.Cerrar(cnn)
        End Try
    End Function

    Private Sub AgregarParametro(ByVal comando As SqlCommand, ByVal nombre As String, ByVal valor As String)
        If valor Is Nothing Then valor = ""
        comando.Parameters.AddWithValue(nombre, valor)
    End Sub

    Private Sub AgregarParametroNulo(ByVal comando As SqlCommand, ByVal nombre As String, ByVal valor As String)
        If valor = "NULL" Then
            comando.Parameters.AddWithValue(nombre, DBNull.Value)
        Else
            AgregarParametro(comando, nombre, valor)
        End If
    End Sub
End Class
