Imports Funcion.Funcion
Imports BD.ABD
Imports System.Data.SqlClient
Imports System.Globalization
Imports SentAuditoria.Auditoria
Imports Funcion.Cadenas
Imports System.Windows.Forms

''' <summary>
''' Every method shares the connection, command, transaction and SQL fields below, so calls on one
''' instance must not overlap. UpdateClientes (now in Clientes.ActualizarYEliminarEnCascada.vb) was the only method that used nothing but its own
''' connection, command and transaction.
''' </summary>
Public Class Clientes
    'OBJETO DE CONEXION CON EL SERVIDOR PARA EJECUTAR LAS ACCIONES
    Dim funcion As New Funcion.Funcion
    ''' <summary>
    ''' Receives the caller's command, so each audit entry joins the caller's transaction.
    ''' </summary>
    Dim auditoria As New SentAuditoria.Auditoria

    'FUNCION
    Dim ser As BD.ABD

    'CONEXION
    Dim sqlc As SqlConnection

    'OBJETOS DE INSERT, UPDATE, DELETE
    Dim cmd As SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String

    'OBJETO DE DATATABLE
    Dim dtCodigo As New DataTable("CODIGO")
    ''' <summary>
    ''' Each lookup fills its own table field. The field is cleared and returned again on every
    ''' call, so a table kept from an earlier call is emptied by the next one.
    ''' </summary>
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtZona As New DataTable("ZONA")
    Dim dtContacto As New DataTable("CONTACTO")
    Dim dtDatos As New DataTable("DATOS")
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter

    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas

    Dim cnn As SqlConnection
    Dim strFecha As String
    ''' <summary>
    ''' Used only by InsertarMostrador to read the current time.
    ''' </summary>
    Dim formato As CultureInfo = New CultureInfo("es-PY", True)
    Dim fecha As Date
    Dim b As Date


    Public Sub New()
        ser = New BD.ABD
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    Public Function Insertar(ByVal numcliente As String, ByVal nombre As String, ByVal apellido As String, ByVal codtipocliente As String, _
                             ByVal fechaIngreso As String, ByVal fechaNac As String, ByVal dni As String, ByVal ruc As String, ByVal exento As String, ByVal inactivo As String, _
                             ByVal tipocliente As String, ByVal direccion As String, ByVal direnvio As String, ByVal codciudad As String, ByVal telefono As String, _
                             ByVal celular As String, ByVal fax As String, ByVal mail As String, ByVal web As String, ByVal codcobrador As String, _
                             ByVal codvendedor As String, ByVal codcomision As String, ByVal limitecredito As String, ByVal diasvencimiento As String, _
                             ByVal porcentaje As String, ByVal codcuenta As String, ByVal condicionvta As String, ByVal obs As String, ByVal codSucursal As String, _
                             ByVal listaprecio As String, ByVal codzona As String, ByVal barrio As String, ByVal codchofer As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, _
                             ByVal codRuta As String, ByVal codRubroCliente As String, ByVal mayorista As Short, ByVal Recordatorio As String, ByVal tipo As String, _
                             ByVal NombreC As String, ByVal CargoC As String, ByVal Moroso As Long, ByVal maquina As String, _
                             ByVal EntregaDeFactura As String, ByVal Paga As String, ByVal DiaDePago As String, ByVal Horario As String, ByVal tipoIdentificacion As String, _
                             ByVal EmailSET As String, ByVal Email2 As String, ByVal quiereRecibo As Short, ByVal whatsapp As Short, ByVal tipo_operacion As String, ByVal juridica As String, ByVal Nrocasa As String, ByVal CiudadSet As String, ByVal Optional bco As String = "") As Boolean

        ' Val reads the leading number of the text. "", "abc" and "0" give 0 and become the "NULL"
        ' marker, which AgregarValor sends as DBNull; "7" stays "7".
        If Val(tipoIdentificacion) = 0 Then
            tipoIdentificacion = "NULL"
        End If
        If Val(codcuenta) = 0 Then
            codcuenta = "NULL"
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
        ' Only empty text becomes NULL here. "0" is kept and sent as 0.
        If codcomision = "" Then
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

        ' The flag is compared as a number, so it must hold numeric text. -1, the value CInt(True)
        ' gives, is stored as 1, and any other value passes unchanged.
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

        If Email2.Length = 0 Then
            Email2 = "NULL"
        End If

        If EmailSET.Length = 0 Then
            EmailSET = "NULL"
        End If

        If mayorista = -1 Then
            mayorista = 1
        End If

        ' Compared as a number without Val, so tipo_operacion and juridica must hold numeric text.
        ' 0 becomes NULL.
        If tipo_operacion = 0 Then
            tipo_operacion = "NULL"
        End If
        If juridica = 0 Then
            juridica = "NULL"
        End If

        ' Val is used, so "0", "" or text with no leading digits, such as "S/N", is stored as
        ' NULL.
        If Val(Nrocasa) = 0 Then
            Nrocasa = "NULL"
        End If
        If Val(CiudadSet) = 0 Then
            CiudadSet = "NULL"
        End If

        ' Opening the connection and starting the transaction sit outside Try. A failure there
        ' reaches the caller as an exception instead of a False result.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarCliente")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The new CODCLIENTE is the table maximum plus one, taken in the same batch. @CODIGO
            ' is then reused by the birth date update and the contact insert appended below.
            ' Example: a highest code of 41 gives 42, and an empty table gives 1.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & vbNewLine & _
            "SET @CODIGO = (SELECT ISNULL(MAX(CODCLIENTE), 0) + 1 FROM CLIENTES) " & vbNewLine & _
            "INSERT INTO CLIENTES(CODCLIENTE, NUMCLIENTE, NOMBRE, APELLIDO, CODTIPOCLIENTE, " & vbNewLine & _
            "FECHAINGRESO, FECHANACIMIENTO, NUMCEDULA, RUC, CLIENTEEXENTO, DIRECCION, " & vbNewLine & _
            "DIRENVIO, CODZONA, TELEFONO, CELULAR, FAX, EMAIL, WEB, CODCOBRADOR, CODVENDEDOR, " & vbNewLine & _
            "CODIGOCOMISION, LIMCREDITO, DIASVENCIMIENTO, PORCENTAJE, CODPLANCUENTA, " & vbNewLine & _
            "CONDICIONVENTA, OBSERVACION, CODSUCURSAL, CODUSUARIO, CODEMPRESA, FECGRA, CODLISTA, " & vbNewLine & _
            "ESTADOCLIENTE, CODCIUDAD, BARRIO, CODCHOFER, CODRUTA, CODRUBROCLIENTE, TIPOCLIENTE, " & vbNewLine & _
            "MAYORISTA, RECORDATORIO, TIPO, MOROSO, MAQUINA , ENTREGADEFAC , PAGA , DIAPAGO , HORARIO , CODIDENTIFICACION, " & vbNewLine & _
            "emailset, EMAIL2, QUIERE_RECIBO, WHATSAPP, CODTIPOOPERACIONDE, JURIDICA, NUMEROCASA, CODCIUDADDE,BCO) " & vbNewLine & _
            "VALUES(@CODIGO, @NUMCLIENTE, @NOMBRE, @APELLIDO, " & vbNewLine & _
            "@CODTIPOCLIENTE, @FECHAINGRESO, NULL, @NUMCEDULA, " & vbNewLine & _
            "@RUC, @CLIENTEEXENTO, @DIRECCION, " & vbNewLine & _
            "@DIRENVIO, @CODZONA, @TELEFONO, @CELULAR, " & vbNewLine & _
            "@FAX, @EMAIL, @WEB, @CODCOBRADOR, @CODVENDEDOR, " & vbNewLine & _
            "@CODIGOCOMISION, @LIMCREDITO, " & vbNewLine & _
            "@DIASVENCIMIENTO, @PORCENTAJE, @CODPLANCUENTA, @CONDICIONVENTA, " & vbNewLine & _
            "@OBSERVACION, @CODSUCURSAL, " & codUsuario & ", " & codEmpresa & ", GETDATE(), @CODLISTA, " & vbNewLine & _
            "@ESTADOCLIENTE, @CODCIUDAD, @BARRIO, @CODCHOFER , @CODRUTA,@CODRUBROCLIENTE, " & vbNewLine & _
            "@TIPOCLIENTE, " & mayorista & ", @RECORDATORIO, @TIPO, '" & Moroso & "',@MAQUINA, " & vbNewLine & _
            "@ENTREGADEFAC,@PAGA,@DIAPAGO,@HORARIO,@CODIDENTIFICACION, @EMAILSET, " & vbNewLine & _
            "  @EMAIL2, " & quiereRecibo & ", " & whatsapp & ", @CODTIPOOPERACIONDE, @JURIDICA, @NUMEROCASA, @CODCIUDADDE,@BCO) "
            ' The birth date is inserted as NULL and set only by this follow-up update when text
            ' is given, so an empty date never reaches the date column.
            If fechaNac <> "" Then
                sql = sql & "UPDATE CLIENTES SET FECHANACIMIENTO = @FECHANACIMIENTO WHERE CODCLIENTE = @CODIGO "
                AgregarTexto(cmd, "@FECHANACIMIENTO", fechaNac)
            End If

            ' Adds the customer's single contact row with positional values, so the values must
            ' stay in the table's column order. Its code is the highest CODNOMBRECONTACTO2 plus
            ' one.
            sql &= "INSERT NOMBRECONTACTO2 VALUES(1,1,1,@CODIGO,(SELECT ISNULL(MAX(CODNOMBRECONTACTO2), 0)+1 FROM NOMBRECONTACTO2),@NOMBRECONTACTO,GETDATE(),@CARGO) "

            AgregarTexto(cmd, "@NUMCLIENTE", numcliente)
            AgregarTexto(cmd, "@NOMBRE", nombre)
            AgregarTexto(cmd, "@APELLIDO", apellido)
            AgregarValor(cmd, "@CODTIPOCLIENTE", codtipocliente)
            AgregarTexto(cmd, "@FECHAINGRESO", fechaIngreso)
            AgregarTexto(cmd, "@NUMCEDULA", dni)
            AgregarTexto(cmd, "@RUC", ruc)
            AgregarValor(cmd, "@CLIENTEEXENTO", exento)
            AgregarTexto(cmd, "@DIRECCION", direccion)
            AgregarTexto(cmd, "@DIRENVIO", direnvio)
            AgregarValor(cmd, "@CODZONA", codzona)
            AgregarTexto(cmd, "@TELEFONO", telefono)
            AgregarTexto(cmd, "@CELULAR", celular)
            AgregarTexto(cmd, "@FAX", fax)
            AgregarTexto(cmd, "@EMAIL", mail)
            AgregarTexto(cmd, "@WEB", web)
            AgregarValor(cmd, "@CODCOBRADOR", codcobrador)
            AgregarValor(cmd, "@CODVENDEDOR", codvendedor)
            AgregarValor(cmd, "@CODIGOCOMISION", codcomision)
            AgregarValor(cmd, "@LIMCREDITO", limitecredito)
            AgregarValor(cmd, "@DIASVENCIMIENTO", diasvencimiento)
            AgregarValor(cmd, "@PORCENTAJE", porcentaje)
            AgregarValor(cmd, "@CODPLANCUENTA", codcuenta)
            AgregarTexto(cmd, "@CONDICIONVENTA", condicionvta)
            AgregarTexto(cmd, "@OBSERVACION", obs)
            AgregarValor(cmd, "@CODSUCURSAL", codSucursal)
            AgregarValor(cmd, "@CODLISTA", listaprecio)
            AgregarValor(cmd, "@ESTADOCLIENTE", inactivo)
            AgregarValor(cmd, "@CODCIUDAD", codciudad)
            AgregarTexto(cmd, "@BARRIO", barrio)
            AgregarValor(cmd, "@CODCHOFER", codchofer)
            AgregarValor(cmd, "@CODRUTA", codRuta)
            AgregarValor(cmd, "@CODRUBROCLIENTE", codRubroCliente)
            AgregarValor(cmd, "@TIPOCLIENTE", tipocliente)
            AgregarTexto(cmd, "@RECORDATORIO", Recordatorio)
            ' Insertar stores TIPO with a leading space; Modificar sends tipo as given.
            AgregarTexto(cmd, "@TIPO", " " & tipo)
            AgregarTexto(cmd, "@MAQUINA", maquina)
            AgregarTexto(cmd, "@ENTREGADEFAC", EntregaDeFactura)
            AgregarTexto(cmd, "@PAGA", Paga)
            AgregarTexto(cmd, "@DIAPAGO", DiaDePago)
            AgregarTexto(cmd, "@HORARIO", Horario)
            AgregarValor(cmd, "@CODIDENTIFICACION", tipoIdentificacion)
            AgregarValor(cmd, "@EMAILSET", EmailSET)
            AgregarValor(cmd, "@EMAIL2", Email2)
            AgregarValor(cmd, "@CODTIPOOPERACIONDE", tipo_operacion)
            AgregarValor(cmd, "@JURIDICA", juridica)
            AgregarValor(cmd, "@NUMEROCASA", Nrocasa)
            AgregarValor(cmd, "@CODCIUDADDE", CiudadSet)
            AgregarTexto(cmd, "@BCO", bco.Trim())
            AgregarTexto(cmd, "@NOMBRECONTACTO", NombreC)
            AgregarTexto(cmd, "@CARGO", CargoC)

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Cleared so the audit call starts with no leftover parameters. auditoria writes
            ' through this same command, inside the open transaction.
            cmd.Parameters.Clear()
            ' The audit row is written before Commit, so it commits or rolls back together with
            ' the customer. It names the customer by NUMCLIENTE, not CODCLIENTE, e.g. "Codigo =
            ' 105 DNI = 4321".
            auditoria.InsertarTabla("Clientes", "Codigo = " & numcliente & " DNI = " & dni, apellido & " " & nombre, Tabla.Tablas.Insert, Tabla.Tablas.No, Tabla.Tablas.No, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' If the rollback itself throws while the transaction still has a connection, False is
            ' returned without showing the original error. Otherwise the error is shown.
            Try
                myTrans.Rollback("InsertarCliente")
            Catch ex1 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            ' Also runs after Return, so parameters are cleared and the connection closed on every
            ' path.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function Modificar(ByVal codigo As Long, ByVal numCliente As String, ByVal nombre As String, ByVal apellido As String, _
                              ByVal codtipocliente As String, ByVal fechaingreso As String, ByVal fechanac As String, ByVal dni As String, ByVal ruc As String, ByVal exento As String, ByVal inactivo As String, _
                              ByVal tipocliente As String, ByVal direccion As String, ByVal direnvio As String, ByVal codciudad As String, ByVal telefono As String, _
                              ByVal celular As String, ByVal fax As String, ByVal mail As String, ByVal web As String, ByVal codcobrador As String, _
                              ByVal codvendedor As String, ByVal codcomision As String, ByVal limitecredito As String, ByVal diasvencimiento As String, _
                              ByVal porcentaje As String, ByVal codcuenta As String, ByVal condicionvta As String, ByVal obs As String, ByVal codSucursal As String, _
                              ByVal listaprecio As String, ByVal codzona As String, ByVal barrio As String, ByVal codchofer As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, _
                              ByVal codRuta As String, ByVal codRubroCliente As String, ByVal mayorista As Short, ByVal Recordatorio As String, ByVal tipo As String, ByVal NombreC As String, ByVal CargoC As String, ByVal Moroso As Long, _
                              ByVal Maquina As String, ByVal EntregaDeFac As String, ByVal paga As String, ByVal DiaDePago As String, ByVal Horario As String, ByVal tipoIdentificacion As String, _
                              ByVal EmailSET As String, ByVal Email2 As String, ByVal quiereRecibo As Integer, ByVal whatsapp As Integer, ByVal tipo_operacion As String, ByVal juridica As String, ByVal Nrocasa As String, ByVal CiudadSet As String, ByVal Optional bco As String = "") As Boolean

        If Val(tipoIdentificacion) = 0 Then
            tipoIdentificacion = "NULL"
        End If

        If Val(codcuenta) = 0 Then
            codcuenta = "NULL"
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

        If codcomision = "" Then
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

        If Email2.Length = 0 Then
            Email2 = "NULL"
        End If

        If EmailSET.Length = 0 Then
            EmailSET = "NULL"
        End If

        If mayorista = -1 Then
            mayorista = 1
        End If

        ' Here Val is used, so non-numeric text also becomes NULL. juridica, unlike in Insertar,
        ' is sent as given, including 0.
        If Val(tipo_operacion) = 0 Then
            tipo_operacion = "NULL"
        End If

        If Val(Nrocasa) = 0 Then
            Nrocasa = "NULL"
        End If
        If Val(CiudadSet) = 0 Then
            CiudadSet = "NULL"
        End If

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarCliente")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' FECHANACIMIENTO is always cleared first and set again below only when a date is
            ' given, so blanking the date stores NULL.
            sql = "UPDATE CLIENTES SET " & vbNewLine & _
            "NOMBRE = @NOMBRE, APELLIDO = @APELLIDO, NUMCLIENTE = @NUMCLIENTE, CODTIPOCLIENTE = @CODTIPOCLIENTE, " & vbNewLine & _
            "FECHAINGRESO = @FECHAINGRESO, FECHANACIMIENTO = NULL, NUMCEDULA = @NUMCEDULA, RUC = @RUC, " & vbNewLine & _
            "CLIENTEEXENTO = @CLIENTEEXENTO,  ESTADOCLIENTE = @ESTADOCLIENTE , DIRECCION = @DIRECCION, " & vbNewLine & _
            "DIRENVIO = @DIRENVIO, CODZONA = @CODZONA, TELEFONO = @TELEFONO, CELULAR = @CELULAR, " & vbNewLine & _
            "FAX = @FAX, EMAIL = @EMAIL, WEB = @WEB, CODCOBRADOR = @CODCOBRADOR, " & vbNewLine & _
            "CODVENDEDOR = @CODVENDEDOR, CODIGOCOMISION = @CODIGOCOMISION, " & vbNewLine & _
            "LIMCREDITO = @LIMCREDITO, DIASVENCIMIENTO = @DIASVENCIMIENTO, PORCENTAJE = @PORCENTAJE, " & vbNewLine & _
            "CODPLANCUENTA = @CODPLANCUENTA, CONDICIONVENTA = @CONDICIONVENTA, OBSERVACION = @OBSERVACION,  " & vbNewLine & _
            "CODSUCURSAL = @CODSUCURSAL, CODLISTA = @CODLISTA, CODCIUDAD = @CODCIUDAD, BARRIO = @BARRIO,  " & vbNewLine & _
            "CODCHOFER = @CODCHOFER, TIPOCLIENTE  =  @TIPOCLIENTE , CODUSUARIO = " & codUsuario & ", CODEMPRESA = " & codEmpresa & ", FECGRA = GETDATE(), CODRUTA = @CODRUTA, CODRUBROCLIENTE = @CODRUBROCLIENTE, " & vbNewLine & _
            "MAYORISTA = " & mayorista & ", RECORDATORIO = @RECORDATORIO, TIPO = @TIPO, MOROSO = " & Moroso & ", " & vbNewLine & _
            "MAQUINA = @MAQUINA, EntregaDeFac = @ENTREGADEFAC, PAGA = @PAGA, DIAPAGO = @DIAPAGO, HORARIO= @HORARIO " & vbNewLine & _
            " , CODIDENTIFICACION = @CODIDENTIFICACION, EMAIL2 =@EMAIL2, EMAILSET = @EMAILSET, " & vbNewLine & _
            " QUIERE_RECIBO = " & quiereRecibo & ", WHATSAPP = " & whatsapp & "," & vbNewLine & _
            " CODTIPOOPERACIONDE = @CODTIPOOPERACIONDE, JURIDICA = @JURIDICA, " & vbNewLine & _
            " NUMEROCASA = @NUMEROCASA, CODCIUDADDE = @CODCIUDADDE, BCO = @BCO " & vbNewLine & _
            "WHERE CODCLIENTE = " & codigo & " " & vbNewLine
            If fechanac <> "" Then
                sql = sql & "UPDATE CLIENTES SET FECHANACIMIENTO = @FECHANACIMIENTO WHERE CODCLIENTE = " & codigo & " "
                AgregarTexto(cmd, "@FECHANACIMIENTO", fechanac)
            End If
            ' Updates every contact row of the customer. A customer with no contact row gets none
            ' created here.
            sql &= "UPDATE NOMBRECONTACTO2 SET DESNOMBRECONTACTO2 = @NOMBRECONTACTO, CARGO = @CARGO WHERE CODCLIENTE = " & codigo & " "

            AgregarTexto(cmd, "@NOMBRE", nombre)
            AgregarTexto(cmd, "@APELLIDO", apellido)
            AgregarTexto(cmd, "@NUMCLIENTE", numCliente)
            AgregarValor(cmd, "@CODTIPOCLIENTE", codtipocliente)
            AgregarTexto(cmd, "@FECHAINGRESO", fechaingreso)
            AgregarTexto(cmd, "@NUMCEDULA", dni)
            AgregarTexto(cmd, "@RUC", ruc)
            AgregarValor(cmd, "@CLIENTEEXENTO", exento)
            AgregarValor(cmd, "@ESTADOCLIENTE", inactivo)
            AgregarTexto(cmd, "@DIRECCION", direccion)
            AgregarTexto(cmd, "@DIRENVIO", direnvio)
            AgregarValor(cmd, "@CODZONA", codzona)
            AgregarTexto(cmd, "@TELEFONO", telefono)
            AgregarTexto(cmd, "@CELULAR", celular)
            AgregarTexto(cmd, "@FAX", fax)
            AgregarTexto(cmd, "@EMAIL", mail)
            AgregarTexto(cmd, "@WEB", web)
            AgregarValor(cmd, "@CODCOBRADOR", codcobrador)
            AgregarValor(cmd, "@CODVENDEDOR", codvendedor)
            AgregarValor(cmd, "@CODIGOCOMISION", codcomision)
            AgregarValor(cmd, "@LIMCREDITO", limitecredito)
            AgregarValor(cmd, "@DIASVENCIMIENTO", diasvencimiento)
            AgregarValor(cmd, "@PORCENTAJE", porcentaje)
            AgregarValor(cmd, "@CODPLANCUENTA", codcuenta)
            AgregarTexto(cmd, "@CONDICIONVENTA", condicionvta)
            AgregarTexto(cmd, "@OBSERVACION", obs)
            AgregarValor(cmd, "@CODSUCURSAL", codSucursal)
            AgregarValor(cmd, "@CODLISTA", listaprecio)
            AgregarValor(cmd, "@CODCIUDAD", codciudad)
            AgregarTexto(cmd, "@BARRIO", barrio)
            AgregarValor(cmd, "@CODCHOFER", codchofer)
            AgregarValor(cmd, "@TIPOCLIENTE", tipocliente)
            AgregarValor(cmd, "@CODRUTA", codRuta)
            AgregarValor(cmd, "@CODRUBROCLIENTE", codRubroCliente)
            AgregarTexto(cmd, "@RECORDATORIO", Recordatorio)
            AgregarTexto(cmd, "@TIPO", tipo)
            AgregarTexto(cmd, "@MAQUINA", Maquina)
            AgregarTexto(cmd, "@ENTREGADEFAC", EntregaDeFac)
            AgregarTexto(cmd, "@PAGA", paga)
            AgregarTexto(cmd, "@DIAPAGO", DiaDePago)
            AgregarTexto(cmd, "@HORARIO", Horario)
            AgregarValor(cmd, "@CODIDENTIFICACION", tipoIdentificacion)
            AgregarValor(cmd, "@EMAIL2", Email2)
            AgregarValor(cmd, "@EMAILSET", EmailSET)
            AgregarValor(cmd, "@CODTIPOOPERACIONDE", tipo_operacion)
            AgregarValor(cmd, "@JURIDICA", juridica)
            AgregarValor(cmd, "@NUMEROCASA", Nrocasa)
            AgregarValor(cmd, "@CODCIUDADDE", CiudadSet)
            AgregarTexto(cmd, "@BCO", bco.Trim())
            AgregarTexto(cmd, "@NOMBRECONTACTO", NombreC)
            AgregarTexto(cmd, "@CARGO", CargoC)

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' Same audit step as Insertar, written before Commit and marked as an update.
            auditoria.InsertarTabla("Clientes", "Codigo = " & numCliente & " DNI = " & dni, apellido & " " & nombre, Tabla.Tablas.No, Tabla.Tablas.Update, Tabla.Tablas.No, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarCliente")
            Catch ex1 As Exception
                If myTrans.Connection IsNot Nothing Then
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

    Public Function Eliminar(ByVal codigo As Long, ByVal numCliente As String, ByVal nombre As String, ByVal apellido As String, ByVal dni As String, ByVal ruc As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarCliente")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            'ELIMINA EL CONTACTO
            sql = ""
            ' Contacts go first, in the same transaction as the customer row, so both are removed
            ' or neither is.
            sql = "DELETE FROM NOMBRECONTACTO2 WHERE CODCLIENTE = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'ELIMINA EL DATO
            sql = ""
            sql = "DELETE FROM CLIENTES WHERE CODCLIENTE = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Clientes", "Codigo = " & numCliente & " DNI = " & dni, apellido & " " & nombre, Tabla.Tablas.No, Tabla.Tablas.No, Tabla.Tablas.Delete, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarCliente")
            Catch ex1 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            ' Unlike Insertar and Modificar, a failure here returns False without showing a
            ' message.
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Despite its name, codigo is matched against CODEMPRESA. Errors are swallowed, leaving the
    ''' table empty.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT CODCLIENTE FROM CLIENTES WHERE CODEMPRESA = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function


    ''' <summary>
    ''' The NOMBRECONTACTO2 join returns one row per contact of the customer. A customer with none
    ''' still gets one row, with empty NombreC and CargoC. Missing lookups come back as 0, '' or 'NO
    ''' ASIGNADO'.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Dates come back as dd/mm/yyyy text (style 103), and a missing birth date gives ''.
        ' QUIERE_RECIBO defaults to 1 when NULL, while most other flags default to 0. DESCIUDADDE
        ' joins city, district and department with " \ ", so a customer without one reads " \  \
        ' ".
        sql = " SELECT C.CODCLIENTE, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, " & vbNewLine & _
              " RTRIM(C.NOMBRE) AS NOMBRE, RTRIM(C.APELLIDO) AS APELLIDO, " & vbNewLine & _
              " RTRIM(C.NUMCEDULA) AS NUMCEDULA, RTRIM(C.RUC) AS RUC, " & vbNewLine & _
              " RTRIM(C.DIRECCION) AS DIRECCION, RTRIM(C.DIRENVIO) AS DIRENVIO, " & vbNewLine & _
              " ISNULL(P.CODPLANCUENTA, 0) AS CUENTACLIENTE, " & vbNewLine & _
              " ISNULL(RTRIM(P.NUMPLANCUENTA), '') AS NUMPLANCUENTACLIENTE, " & vbNewLine & _
              " ISNULL(RTRIM(P.DESPLANCUENTA), '') AS DESPLANCUENTACLIENTE, " & vbNewLine & _
              " ISNULL(RTRIM(C.BARRIO),'') AS BARRIO, ISNULL(Z.CODZONA, 0) AS CODZONA, " & vbNewLine & _
              " ISNULL(CC.CODCIUDAD, 0) AS CODCIUDAD, " & vbNewLine & _
              " ISNULL(RTRIM(Z.NUMZONA), '') AS NUMZONA, " & vbNewLine & _
              " ISNULL(RTRIM(Z.DESZONA), '') AS DESZONA, " & vbNewLine & _
              " ISNULL(C.CODCOBRADOR, 0) AS CODCOBRADOR, " & vbNewLine & _
              " ISNULL(RTRIM(CO.NUMCOBRADOR), '') AS NUMCOBRADOR, " & vbNewLine & _
              " ISNULL(RTRIM(CO.DESCOBRADOR), '') AS DESCOBRADOR, " & vbNewLine & _
              " ISNULL(C.CODVENDEDOR, 0) AS CODVENDEDOR, " & vbNewLine & _
              " ISNULL(RTRIM(VE.NUMVENDEDOR), '') AS NUMVENDEDOR, " & vbNewLine & _
              " ISNULL(RTRIM(VE.DESVENDEDOR), '') AS DESVENDEDOR, " & vbNewLine & _
              " ISNULL(CH.CODCHOFER, 0) AS CODCHOFER, " & vbNewLine & _
              " ISNULL(RTRIM(CH.NUMCHOFER), '') AS NUMCHOFER, " & vbNewLine & _
              " ISNULL(RTRIM(CH.DESCHOFER), '') AS DESCHOFER, " & vbNewLine & _
              " ISNULL(RU.CODRUTA, 0) AS CODRUTA, " & vbNewLine & _
              " ISNULL(RTRIM(RU.NUMRUTA), '') AS NUMRUTA, " & vbNewLine & _
              " ISNULL(RTRIM(RU.DESRUTA), '') AS DESRUTA, " & vbNewLine & _
              " ISNULL(TI.CODTIPOCLIENTE, 0) AS CODTIPOCLIENTE, " & vbNewLine & _
              " ISNULL(RTRIM(TI.NUMTIPOCLIENTE), '') AS NUMTIPOCLIENTE, " & vbNewLine & _
              " ISNULL(RTRIM(TI.DESTIPOCLIENTE), '') AS DESTIPOCLIENTE, " & vbNewLine & _
              " ISNULL(E.CODEJECUTIVOCTA, 0) AS CODEJECUTIVOCTA, " & vbNewLine & _
              " ISNULL(RTRIM(E.NUMEJECUTIVO), '') AS NUMEJECUTIVOCTA, " & vbNewLine & _
              " ISNULL(RTRIM(E.DESEJECUTIVO), '') AS DESEJECUTIVOCTA, " & vbNewLine & _
              " ISNULL(RTRIM(C.NUMEROTOL), '') AS TOL, " & vbNewLine & _
              " ISNULL(C.CLIENTEEXENTO, 0) AS EXENTO, " & vbNewLine & _
              " ISNULL(C.ESTADOCLIENTE, 0) AS ESTADOCLIENTE, " & vbNewLine & _
              " ISNULL(C.TIPOCLIENTE, 0) AS TIPOCLIENTE, " & vbNewLine & _
              " ISNULL(C.EMAIL2, '') AS EMAIL2, " & vbNewLine & _
              " ISNULL(C.EMAILSET, '') AS EMAILSET, " & vbNewLine & _
              " ISNULL(S.CODSUCURSAL, 0) AS CODSUCURSAL, " & vbNewLine & _
              " ISNULL(RTRIM(S.NUMSUCURSAL), '') AS NUMSUCURSAL, " & vbNewLine & _
              " ISNULL(RTRIM(S.DESSUCURSAL), '') AS DESSUCURSAL, " & vbNewLine & _
              " RTRIM(C.TELEFONO) AS TELEFONO, RTRIM(C.CELULAR) AS CELULAR, RTRIM(C.FAX) AS FAX, " & vbNewLine & _
              " RTRIM(C.EMAIL) AS EMAIL, RTRIM(C.WEB) AS WEB, " & vbNewLine & _
              " C.LIMCREDITO AS CREDITO, C.PORCENTAJE AS PORCENTAJE, DIASVENCIMIENTO AS VENCIMIENTO, " & vbNewLine & _
              " RTRIM(C.OBSERVACION) AS OBSERVACION, RTRIM(CONDICIONVENTA) AS CONDICIONVENTA, " & vbNewLine & _
              " RTRIM(CONVERT(VARCHAR(10),C.FECHAINGRESO,103)) AS FECHAINGRESO, " & vbNewLine & _
              " ISNULL(CONVERT(VARCHAR(10), C.FECHANACIMIENTO, 103), '') AS FECHANACIMIENTO, " & vbNewLine & _
              " ISNULL(C.CODLISTA,0) AS CODLISTA, ISNULL(RTRIM(TL.NUMLISTA),'')  AS NUMLISTA, " & vbNewLine & _
              " ISNULL(RTRIM(TL.DESLISTA),'') AS DESLISTA, " & vbNewLine & _
              " ISNULL(RC.CODRUBROCLIENTE, 0) AS CODRUBROCLIENTE, " & vbNewLine & _
              " ISNULL(RTRIM(RC.NUMRUBROCLIENTE), '') AS NUMRUBROCLIENTE, " & vbNewLine & _
              " ISNULL(RTRIM(RC.DESRUBROCLIENTE), '') AS DESRUBROCLIENTE, " & vbNewLine & _
              " ISNULL(C.MAYORISTA, 0) AS MAYORISTA, RTRIM(RECORDATORIO) AS RECORDATORIO, ISNULL(C.TIPO,0) AS TIPO " & vbNewLine & _
              ", ltrim(rtrim(isnull(nc.desnombrecontacto2,''))) as NombreC, isnull(nc.cargo,'') as CargoC, " & vbNewLine & _
              " C.MOROSO, " & vbNewLine & _
              " ISNULL(RTRIM(C.MAQUINA), '') AS MAQUINA, RTRIM(LTRIM(ISNULL(C.BCO,''))) AS BCO, " & vbNewLine & _
              " ISNULL(RTRIM(C.ENTREGADEFAC), '') AS ENTREGADEFAC , " & vbNewLine & _
              " ISNULL(RTRIM(C.PAGA), '') AS PAGA, " & vbNewLine & _
              " ISNULL(RTRIM(C.DIAPAGO), '') AS DIADEPAGO, " & vbNewLine & _
              " ISNULL(C.QUIERE_RECIBO,1) AS QUIERE_RECIBO, " & vbNewLine & _
              " ISNULL(C.WHATSAPP,0) AS WHATSAPP, " & vbNewLine & _
              " ISNULL(RTRIM(C.HORARIO), '') AS HORARIO, " & vbNewLine & _
              " ISNULL(C.JURIDICA, 0) AS JURIDICA, " & vbNewLine & _
              " ISNULL(TODE.CODTIPOOPERACIONDE, 0) AS TIPOOPERACION, RTRIM(ISNULL(TODE.DESTIPOOPERACIONDE, 'NO ASIGNADO')) AS DESCRIPCIONDE, " & vbNewLine & _
              " ISNULL(CDE.CODCIUDADDE, 0) AS CIUDADDE, ISNULL(CDE.DESCIUDADDE, '') + ' \ ' + ISNULL(CDE.DESDISTRITO, '') + ' \ ' + ISNULL(CDE.DESDEPARTAMENTO, '') AS DESCIUDADDE, C.NUMEROCASA AS NROCASA, " & vbNewLine & _
              " ISNULL((TID.CODIDENTIFICACION), 0) AS TIPOIDENTIFICACION, RTRIM(isnull(TID.DESCRIPCION,'NO ASIGNADO')) AS DESCRIPCION " & vbNewLine & _
              " FROM CLIENTES C LEFT JOIN PLANCUENTAS P ON C.CODPLANCUENTA = P.CODPLANCUENTA " & vbNewLine & _
              " LEFT OUTER JOIN ZONA Z ON C.CODZONA = Z.CODZONA " & vbNewLine & _
              " LEFT OUTER JOIN CIUDAD CC ON C.CODCIUDAD = CC.CODCIUDAD " & vbNewLine & _
              " LEFT OUTER JOIN COBRADOR CO ON C.CODCOBRADOR = CO.CODCOBRADOR " & vbNewLine & _
              " LEFT OUTER JOIN VENDEDOR VE ON C.CODVENDEDOR = VE.CODVENDEDOR " & vbNewLine & _
              " LEFT OUTER JOIN TIPOCLIENTE TI ON C.CODTIPOCLIENTE = TI.CODTIPOCLIENTE " & vbNewLine & _
              " LEFT OUTER JOIN EJECUTIVOCTA E ON C.CODEJECUTIVOCTA = E.CODEJECUTIVOCTA " & vbNewLine & _
              " LEFT OUTER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL " & vbNewLine & _
              " LEFT OUTER JOIN TIPOLISTA TL ON C.CODLISTA = TL.CODLISTA " & vbNewLine & _
              " LEFT OUTER JOIN CHOFERES CH ON C.CODCHOFER = CH.CODCHOFER " & vbNewLine & _
              " LEFT OUTER JOIN RUTAS RU ON C.CODRUTA = RU.CODRUTA " & vbNewLine & _
              " LEFT OUTER JOIN RUBROCLIENTE RC ON C.CODRUBROCLIENTE = RC.CODRUBROCLIENTE " & vbNewLine & _
              " left outer join nombrecontacto2 nc on c.codcliente = nc.codcliente " & vbNewLine & _
              " LEFT OUTER JOIN TIPOIDENTIFICACION TID ON C.CODIDENTIFICACION = TID.CODIDENTIFICACION " & vbNewLine & _
              " LEFT OUTER JOIN TIPOOPERACIONDE TODE ON C.CODTIPOOPERACIONDE = TODE.CODTIPOOPERACIONDE" & vbNewLine & _
              " LEFT OUTER JOIN CIUDADDE CDE ON C.CODCIUDADDE = CDE.CODCIUDADDE" & vbNewLine & _
              " WHERE C.CODCLIENTE = " & codigo & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Despite its name, this returns the company's cities as DESCRIPCION and CODIGO, sorted by
    ''' name. Errors are swallowed, leaving the table empty.
    ''' </summary>
    Public Function Zona(ByVal codEmpresa As Long) As DataTable
        dtZona.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT (RTRIM(C.DESCIUDAD)) AS DESCRIPCION,  " &
                "C.CODCIUDAD AS CODIGO  " &
                "FROM ciudad c  " &
                "WHERE c.CODEMPRESA = " & codEmpresa & "  " &
                "ORDER BY C.DESCIUDAD "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtZona)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtZona
    End Function

    ''' <summary>
    ''' Only NUMCLIENTE values SQL Server reads as numeric are counted. Example: "0012", "15" and
    ''' "A7" give 15. With no numeric value the result is "0".
    ''' </summary>
    Public Function UltimoNumero(ByVal codEmpresa As Long) As String
        Dim num As Long
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT ISNULL(MAX(CAST(NUMCLIENTE AS NUMERIC(10))), 0) AS ULTIMO FROM CLIENTES WHERE ISNUMERIC(NUMCLIENTE) = 1 AND CODEMPRESA = " & codEmpresa & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            While dr.Read
                num = dr.Item("ULTIMO")
            End While
        Catch ex As Exception
            Throw
        Finally
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
        Return num
    End Function

    ''' <summary>
    ''' The inner join on CARGOCONTACTO leaves out contacts whose CODCARGO has no match.
    ''' </summary>
    Public Function CargoContacto(ByVal codcliente As Long, ByVal codempresa As Long) As DataTable
        dtContacto.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT ISNULL(N.NUMCONTACTO,'') AS CODIGO, ISNULL(N.DESNOMBRECONTACTO2,'') AS NOMBRE, ISNULL(CA.DESCARGO,'') AS CARGO FROM NOMBRECONTACTO2 N, CARGOCONTACTO CA WHERE N.CODEMPRESA = " & codempresa & _
        " AND N.CODCARGO = CA.CODCARGO AND N.CODCLIENTE = " & codcliente & " ORDER BY N.DESNOMBRECONTACTO2"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtContacto)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtContacto
    End Function
    ''' <summary>
    ''' The inner join on BANCO leaves out accounts whose bank has no match.
    ''' </summary>
    Public Function DatosCtaCte(ByVal codcliente As Long, ByVal codempresa As Long) As DataTable
        dtDatos.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT ISNULL(C.CODCLIENTE,'') AS CODIGO, ISNULL(B.DESBANCO,'') AS BANCO, ISNULL(C.TITULAR,'') AS TITULAR, ISNULL(C.NUMCUENTA,'') AS CUENTA " &
                "FROM CLIENTESCTABANCARIA C INNER JOIN BANCO B ON C.CODBANCO = B.CODBANCO " &
                "WHERE C.CODEMPRESA = " & codempresa & "  AND C.CODCLIENTE = " & codcliente & " ORDER BY BANCO "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDatos)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDatos
    End Function


    ''' <summary>
    ''' Returns the new CODCLIENTE, or 0 on failure. Numeric codes are written as given, so a 0 is
    ''' stored as 0, not NULL. Only codplancuenta becomes NULL, when it is "0", empty or not numeric.
    ''' </summary>
    Public Function InsertarMostrador(ByVal numcliente As String, ByVal nombre As String, ByVal apellido As String, _
                                      ByVal usugra As Integer, ByVal codempresa As Integer, ByVal codplancuenta As String, ByVal codzona As Integer, _
                                      ByVal codcobrador As Integer, ByVal codvendedor As Integer, ByVal codtipocliente As Integer, _
                                      ByVal numcedula As String, ByVal ruc As String, ByVal direccion As String, ByVal telefono As String, _
                                      ByVal celular As String, ByVal fax As String, ByVal email As String, ByVal web As String, _
                                      ByVal limcredito As String, ByVal fechaingreso As String, ByVal porcentaje As String, ByVal observacion As String, _
                                      ByVal diasVencimiento As Integer, ByVal condicionVenta As String, ByVal CODLISTA As Long, _
                                      ByVal CODRUTA As Long, ByVal codchofer As Long, ByVal codrubroCliente As Long, ByVal mayorista As Short) As Integer

        Dim id As Long
        Dim cn As SqlCommand

        cnn = New SqlConnection
        cnn = ser.Abrir
        cn = cnn.CreateCommand

        ' The code is taken on the open connection before the transaction begins.
        id = sentFuncion.MaximoMas1("codcliente", "Clientes", cnn)

        If Val(codplancuenta) = 0 Then
            codplancuenta = "NULL"
        End If

        If mayorista = -1 Then
            mayorista = 1
        End If

        ' FECGRA is the current time sent as text inside a quoted literal, so the server must be
        ' able to read that text as a date.
        b = Date.Parse(Now, formato)
        strFecha = b


        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ClientesInsertar")
        cn.Connection = cnn
        cn.Transaction = myTrans

        ' A blank percentage is sent as 0.
        If porcentaje.Trim = "" Then
            porcentaje = 0
        End If
        Try
            sql = ""
            sql = "INSERT INTO clientes(CODCLIENTE, NUMCLIENTE, NOMBRE, APELLIDO, CODUSUARIO, CODEMPRESA, CODPLANCUENTA, CODZONA, CODRUTA, CODCOBRADOR, CODVENDEDOR, CODTIPOCLIENTE, NUMCEDULA, RUC, DIRECCION, TELEFONO, CELULAR, FAX, EMAIL, WEB, LIMCREDITO, FECHAINGRESO, FECGRA, PORCENTAJE, OBSERVACION, DIASVENCIMIENTO, CONDICIONVENTA, CODLISTA, CODCHOFER, CODRUBROCLIENTE, MAYORISTA)  VALUES (" & id & ", @NUMCLIENTE, @NOMBRE, @APELLIDO, " & usugra & "," & codempresa & ", @CODPLANCUENTA, " & codzona & ", " & CODRUTA & ", " & codcobrador & ", " & codvendedor & ", " & codtipocliente & " , @NUMCEDULA, @RUC,@DIRECCION,@TELEFONO,@CELULAR,@FAX,  @EMAIL,@WEB, @LIMCREDITO,  @FECHAINGRESO,'" & strFecha & " ', @PORCENTAJE, @OBSERVACION, " & diasVencimiento & ", @CONDICIONVENTA, " & CODLISTA & ", " & codchofer & ", " & codrubroCliente & ", " & mayorista & " )"
            AgregarTexto(cn, "@NUMCLIENTE", numcliente)
            AgregarTexto(cn, "@NOMBRE", nombre)
            AgregarTexto(cn, "@APELLIDO", apellido)
            AgregarValor(cn, "@CODPLANCUENTA", codplancuenta)
            AgregarTexto(cn, "@NUMCEDULA", numcedula)
            AgregarTexto(cn, "@RUC", ruc)
            AgregarTexto(cn, "@DIRECCION", direccion)
            AgregarTexto(cn, "@TELEFONO", telefono)
            AgregarTexto(cn, "@CELULAR", celular)
            AgregarTexto(cn, "@FAX", fax)
            AgregarTexto(cn, "@EMAIL", email)
            AgregarTexto(cn, "@WEB", web)
            AgregarValor(cn, "@LIMCREDITO", limcredito)
            AgregarTexto(cn, "@FECHAINGRESO", fechaingreso)
            AgregarValor(cn, "@PORCENTAJE", porcentaje)
            AgregarTexto(cn, "@OBSERVACION", observacion)
            AgregarTexto(cn, "@CONDICIONVENTA", condicionVenta)
            cn.CommandText = sql
            cn.ExecuteNonQuery()
            myTrans.Commit()
            Return id
        Catch ex As Exception
            ' Here the message is shown before the rollback, and whatever the rollback does, the
            ' result is 0.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ClientesInsertar")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    'AGREGA UN PARAMETRO DE TEXTO AL COMANDO
    Private Sub AgregarTexto(ByVal comando As SqlCommand, ByVal nombre As String, ByVal valor As String)
        ' Nothing is sent as "", so text columns set through here get an empty string, never NULL.
        comando.Parameters.AddWithValue(nombre, If(valor, ""))
    End Sub

    'AGREGA UN PARAMETRO DE VALOR AL COMANDO ("NULL" SE ENVIA COMO NULO)
    Private Sub AgregarValor(ByVal comando As SqlCommand, ByVal nombre As String, ByVal valor As String)
        ' Only the exact text "NULL" becomes DBNull. Any other string is sent as text for SQL
        ' Server to convert to the column type, e.g. "1500" for LIMCREDITO.
        If valor = "NULL" Then
            comando.Parameters.AddWithValue(nombre, DBNull.Value)
        Else
            comando.Parameters.AddWithValue(nombre, valor)
        End If
    End Sub

End Class
