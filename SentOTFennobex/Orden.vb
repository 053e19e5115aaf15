#Region "NameSpace"
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data.OleDb
#End Region

Public Class Orden
#Region "Metodos Generador"

#Region "Definiciones"
    Private funcion As New Funcion.Funcion
    Private auditoria As New SentAuditoria.Auditoria
    Private ser As New BD.ABD
    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dtCarga As New DataTable("CARGA")
    Private dtverifica As New DataTable("VERIFICA")
    Private dt As DataTable, dtaux As New DataTable("DESCRIPCION")
    '------------------------AgeCod
    Private dtFormaPago As DataTable = New DataTable("FORMAPAGO")

    Private dtCierre As DataTable
    '------------------------CreditosEnviados
    Private dtConsulta As DataTable
    '--------------------------------------------------------------------'

    Private dr As SqlDataReader
    Private da As SqlDataAdapter


    '--------------attributos--------------
    Private NomCliente As String
    Private NroCuenta As String
    Private Estado As String
    Private FechaReclamo As String
    Private Telefono As String
    Private agente As String
    Private observacion As String
    Private NroContrato As String
    Private IPCliente As String
    Private NroOrden As String
    Private Direccion As String
    Private Vlan As String
    Private Ciudad As String
    Private codTiposerv As String
    Private codsegmento As String
    Private codPlanCliente As String
    Private Codcelda As String
    Private NroCliente As String
    Private codTipoReclamo As String
    Private Contacto As String
    Private fechaContacto As Date
    Private fecha_mov As Date
    Private segmento As String
    Private PLANCLIENTE As String
    Private TipoReclamo As String
    Private CELDA As String
    Private tipo_mov As String
    Private comprobantenro As String
    Private importeC As String
    Private importeD As String
    Private i As Integer
    Private x As Integer

    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub
#End Region

#Region "Insertar"
    Public Function Insertar(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal mes As String, ByVal anho As String, ByVal dtDetalle As DataTable, ByVal FECHA1 As String, ByVal FECHA2 As String) As Boolean
        Dim codOperacion As Long = funcion.Maximo("CODOPERACION", "COMIBAN") + 1
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarImportarDatos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "INSERT INTO COMIBAN(CODOPERACION,MES,ANHO, FECGRA, CODUSUARIO, CODEMPRESA, FECHACOMPROBANTESDESDE, FECHACOMPROBANTESHASTA)  VALUES ( " & codOperacion & ", @mes, @anho, GETDATE(), " & codUsuario & ", " & codEmpresa & ", @fecha1, @fecha2)"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@mes", mes)
            cmd.Parameters.AddWithValue("@anho", anho)
            cmd.Parameters.AddWithValue("@fecha1", FECHA1)
            cmd.Parameters.AddWithValue("@fecha2", FECHA2)
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            For x = 0 To dtDetalle.Rows.Count - 1
                Dim supcod As String = dtDetalle.Rows(x).Item("supcod")
                Dim supervisor As String = dtDetalle.Rows(x).Item("supervisor")
                Dim agecod As String = dtDetalle.Rows(x).Item("agecod")
                Dim cedula As String = dtDetalle.Rows(x).Item("cedula")
                Dim interb As String = dtDetalle.Rows(x).Item("interb")
                Dim telefono As String = dtDetalle.Rows(x).Item("telefono")
                Dim agente As String = dtDetalle.Rows(x).Item("agente")
                Dim nombre As String = dtDetalle.Rows(x).Item("nombre")
                Dim nombres As String = dtDetalle.Rows(x).Item("nombres")
                Dim nombreb As String = dtDetalle.Rows(x).Item("nombreb")
                Dim facant As String = dtDetalle.Rows(x).Item("facant")
                Dim descant As String = dtDetalle.Rows(x).Item("descant")
                Dim saldoant As String = dtDetalle.Rows(x).Item("saldoant")
                Dim comision As String = dtDetalle.Rows(x).Item("comision")
                Dim factura As String = dtDetalle.Rows(x).Item("factura")
                Dim descuento As String = dtDetalle.Rows(x).Item("descuento")
                Dim pago As String = dtDetalle.Rows(x).Item("pago")
                Dim pagoban As String = dtDetalle.Rows(x).Item("pagoban")
                Dim pagobansu As String = dtDetalle.Rows(x).Item("pagobansu")
                Dim pagoche As String = dtDetalle.Rows(x).Item("pagoche")
                Dim pagoefe As String = dtDetalle.Rows(x).Item("pagoefe")
                Dim tcash As String = dtDetalle.Rows(x).Item("tcash")
                Dim deposito As String = dtDetalle.Rows(x).Item("deposito")
                Dim retencion As String = dtDetalle.Rows(x).Item("retencion")
                Dim apagar As String = dtDetalle.Rows(x).Item("apagar")
                Dim arecuperar As String = dtDetalle.Rows(x).Item("arecuperar")
                Dim nopag As String = dtDetalle.Rows(x).Item("nopag")
                anho = dtDetalle.Rows(x).Item("anho")
                mes = dtDetalle.Rows(x).Item("mes")
                Dim activo As String = dtDetalle.Rows(x).Item("activo")
                Dim nroremision As String = dtDetalle.Rows(x).Item("nroremision")
                Dim multa As String = dtDetalle.Rows(x).Item("multa")

                Dim estado As Integer = 0
                Dim db As Integer = 0, mnpda As Integer = 0, chemi As Integer = 0, chpda As Integer = 0, dbsu As Integer = 0

                sql = ""
                sql = " INSERT INTO COMIBANDETALLE(CODOPERACION, supcod , supervisor, agecod , cedula , interb , telefono , agente , nombre , nombres, nombreb , facant , descant , saldoant , comision , factura , descuento , pago , pagoban , /**/ pagobansu , /**/ pagoche , pagoefe , tcash , deposito , retencion , apagar , arecuperar , nopag , anho , mes , activo , nroremision , multa,  DB, MNPDA, CHEMI, CHPDA, DBSU,  LINEANUMERO, estado, codusuario, codsecuencia)      VALUES(" & codOperacion & ", @supcod, @supervisor, @agecod, @cedula, @interb, @telefono, @agente, @nombre, @nombres, @nombreb, @facant, @descant, @saldoant, @comision, @factura, @descuento, @pago, @pagoban, /**/ @pagobansu, /**/ @pagoche, @pagoefe, @tcash, @deposito, @retencion, @apagar, @arecuperar, @nopag, @anho, @mes, @activo, @nroremision, @multa, " & db & ", " & mnpda & ", " & chemi & ", " & chpda & ",  " & dbsu & ", @lin, " & estado & ", " & codUsuario & ", 0)"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@supcod", supcod)
                cmd.Parameters.AddWithValue("@supervisor", supervisor)
                cmd.Parameters.AddWithValue("@agecod", agecod)
                cmd.Parameters.AddWithValue("@cedula", cedula)
                cmd.Parameters.AddWithValue("@interb", interb)
                cmd.Parameters.AddWithValue("@telefono", telefono)
                cmd.Parameters.AddWithValue("@agente", agente)
                cmd.Parameters.AddWithValue("@nombre", nombre)
                cmd.Parameters.AddWithValue("@nombres", nombres)
                cmd.Parameters.AddWithValue("@nombreb", nombreb)
                cmd.Parameters.AddWithValue("@facant", facant)
                cmd.Parameters.AddWithValue("@descant", descant)
                cmd.Parameters.AddWithValue("@saldoant", saldoant)
                cmd.Parameters.AddWithValue("@comision", comision)
                cmd.Parameters.AddWithValue("@factura", factura)
                cmd.Parameters.AddWithValue("@descuento", descuento)
                cmd.Parameters.AddWithValue("@pago", pago)
                cmd.Parameters.AddWithValue("@pagoban", pagoban)
                cmd.Parameters.AddWithValue("@pagobansu", pagobansu)
                cmd.Parameters.AddWithValue("@pagoche", pagoche)
                cmd.Parameters.AddWithValue("@pagoefe", pagoefe)
                cmd.Parameters.AddWithValue("@tcash", tcash)
                cmd.Parameters.AddWithValue("@deposito", deposito)
                cmd.Parameters.AddWithValue("@retencion", retencion)
                cmd.Parameters.AddWithValue("@apagar", apagar)
                cmd.Parameters.AddWithValue("@arecuperar", arecuperar)
                cmd.Parameters.AddWithValue("@nopag", nopag)
                cmd.Parameters.AddWithValue("@anho", anho)
                cmd.Parameters.AddWithValue("@mes", mes)
                cmd.Parameters.AddWithValue("@activo", activo)
                cmd.Parameters.AddWithValue("@nroremision", nroremision)
                cmd.Parameters.AddWithValue("@multa", multa)
                cmd.Parameters.AddWithValue("@lin", dtDetalle.Rows(x).Item("LIN"))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next x
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarImportarDatos")
                MsgBox(ex.ToString)
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    MsgBox(ex2.ToString)
                    Return False
                End If
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function
#End Region

#Region "Modificar"
    Public Function Modificar(ByVal codOperacion As String, ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal mes As String, ByVal anho As String, ByVal dtDetalle As DataTable) As Boolean
        Dim lin As Long

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarImportarDatos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = "DELETE FROM COMIBANDETALLE WHERE CODOPERACION = @codoperacion "
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@codoperacion", codOperacion)
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            For x = 0 To dtDetalle.Rows.Count - 1
                If dtDetalle.Rows(x).Item("LIN") = 1075 Then
                    lin = dtDetalle.Rows(x).Item("LIN")
                End If
                Dim supcod As String = dtDetalle.Rows(x).Item("supcod")
                Dim supervisor As String = dtDetalle.Rows(x).Item("supervisor")
                Dim agecod As String = dtDetalle.Rows(x).Item("agecod")
                Dim cedula As String = dtDetalle.Rows(x).Item("cedula")

                Dim interb As String = dtDetalle.Rows(x).Item("interb")
                Dim telefono As String = dtDetalle.Rows(x).Item("telefono")
                Dim agente As String = dtDetalle.Rows(x).Item("agente")
                Dim nombre As String = dtDetalle.Rows(x).Item("nombre")
                Dim nombres As String = dtDetalle.Rows(x).Item("nombres")
                Dim nombreb As String = dtDetalle.Rows(x).Item("nombreb")
                Dim codsecuencia As String = dtDetalle.Rows(x).Item("codsecuencia")

                Dim facant As String = dtDetalle.Rows(x).Item("facant")
                facant = facant.Replace(".", "")
                facant = facant.Replace(",", ".")

                Dim descant As String = dtDetalle.Rows(x).Item("descant")
                descant = descant.Replace(".", "")
                descant = descant.Replace(",", ".")

                Dim saldoant As String = dtDetalle.Rows(x).Item("saldoant")
                saldoant = saldoant.Replace(".", "")
                saldoant = saldoant.Replace(",", ".")
                Dim comision As String = dtDetalle.Rows(x).Item("comision")
                comision = comision.Replace(".", "")
                comision = comision.Replace(",", ".")
                Dim factura As String = dtDetalle.Rows(x).Item("factura")
                factura = factura.Replace(".", "")
                factura = factura.Replace(",", ".")
                Dim descuento As String = dtDetalle.Rows(x).Item("descuento")
                descuento = descuento.Replace(".", "")
                descuento = descuento.Replace(",", ".")
                Dim pago As String = dtDetalle.Rows(x).Item("pago")
                pago = pago.Replace(".", "")
                pago = pago.Replace(",", ".")
                Dim pagoban As String = dtDetalle.Rows(x).Item("pagoban")
                pagoban = pagoban.Replace(".", "")
                pagoban = pagoban.Replace(",", ".")
                Dim pagobansu As String = dtDetalle.Rows(x).Item("pagobansu")
                pagobansu = pagobansu.Replace(".", "")
                pagobansu = pagobansu.Replace(",", ".")
                Dim pagoche As String = dtDetalle.Rows(x).Item("pagoche")
                pagoche = pagoche.Replace(".", "")
                pagoche = pagoche.Replace(",", ".")
                Dim pagoefe As String = dtDetalle.Rows(x).Item("pagoefe")
                pagoefe = pagoefe.Replace(".", "")
                pagoefe = pagoefe.Replace(",", ".")
                Dim tcash As String = dtDetalle.Rows(x).Item("tcash")
                tcash = tcash.Replace(".", "")
                tcash = tcash.Replace(",", ".")
                Dim deposito As String = dtDetalle.Rows(x).Item("deposito")
                deposito = deposito.Replace(".", "")
                deposito = deposito.Replace(",", ".")
                Dim retencion As String = dtDetalle.Rows(x).Item("retencion")
                retencion = retencion.Replace(".", "")
                retencion = retencion.Replace(",", ".")
                Dim apagar As String = dtDetalle.Rows(x).Item("apagar")
                apagar = apagar.Replace(".", "")
                apagar = apagar.Replace(",", ".")
                Dim arecuperar As String = dtDetalle.Rows(x).Item("arecuperar")
                arecuperar = arecuperar.Replace(".", "")
                arecuperar = arecuperar.Replace(",", ".")
                Dim nopag As String = dtDetalle.Rows(x).Item("nopag")
                nopag = nopag.Replace(".", "")
                nopag = nopag.Replace(",", ".")
                anho = dtDetalle.Rows(x).Item("anho")
                mes = dtDetalle.Rows(x).Item("mes")
                Dim activo As String = dtDetalle.Rows(x).Item("activo")
                Dim nroremision As String = dtDetalle.Rows(x).Item("nroremision")
                Dim multa As String = dtDetalle.Rows(x).Item("multa")
                multa = multa.Replace(".", "")
                multa = multa.Replace(",", ".")
                Dim estado As Integer
                If dtDetalle.Rows(x).Item("CONCILIAR") = True Then
                    estado = 1
                Else
                    estado = 0
                End If


                sql = ""

                sql = " INSERT INTO COMIBANDETALLE(CODOPERACION, supcod , supervisor, agecod , cedula , interb , telefono , agente , nombre , nombres, nombreb , facant , descant , saldoant , comision , factura , descuento , pago , pagoban , /**/ pagobansu , /**/ pagoche , pagoefe , tcash , deposito , retencion , apagar , arecuperar , nopag , anho , mes , activo , nroremision , multa ,  LINEANUMERO, estado, codusuario, codsecuencia)      VALUES(@codoperacion, @supcod, @supervisor, @agecod, @cedula, @interb, @telefono, @agente, @nombre, @nombres, @nombreb, @facant, @descant, @saldoant, @comision, @factura, @descuento, @pago, @pagoban, /**/ @pagobansu, /**/ @pagoche, @pagoefe, @tcash, @deposito, @retencion, @apagar, @arecuperar, @nopag, @anho, @mes, @activo, @nroremision, @multa, @lin," & estado & " ," & codUsuario & ", @codsecuencia)"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@codoperacion", codOperacion)
                cmd.Parameters.AddWithValue("@supcod", supcod)
                cmd.Parameters.AddWithValue("@supervisor", supervisor)
                cmd.Parameters.AddWithValue("@agecod", agecod)
                cmd.Parameters.AddWithValue("@cedula", cedula)
                cmd.Parameters.AddWithValue("@interb", interb)
                cmd.Parameters.AddWithValue("@telefono", telefono)
                cmd.Parameters.AddWithValue("@agente", agente)
                cmd.Parameters.AddWithValue("@nombre", nombre)
                cmd.Parameters.AddWithValue("@nombres", nombres)
                cmd.Parameters.AddWithValue("@nombreb", nombreb)
                cmd.Parameters.AddWithValue("@facant", facant)
                cmd.Parameters.AddWithValue("@descant", descant)
                cmd.Parameters.AddWithValue("@saldoant", saldoant)
                cmd.Parameters.AddWithValue("@comision", comision)
                cmd.Parameters.AddWithValue("@factura", factura)
                cmd.Parameters.AddWithValue("@descuento", descuento)
                cmd.Parameters.AddWithValue("@pago", pago)
                cmd.Parameters.AddWithValue("@pagoban", pagoban)
                cmd.Parameters.AddWithValue("@pagobansu", pagobansu)
                cmd.Parameters.AddWithValue("@pagoche", pagoche)
                cmd.Parameters.AddWithValue("@pagoefe", pagoefe)
                cmd.Parameters.AddWithValue("@tcash", tcash)
                cmd.Parameters.AddWithValue("@deposito", deposito)
                cmd.Parameters.AddWithValue("@retencion", retencion)
                cmd.Parameters.AddWithValue("@apagar", apagar)
                cmd.Parameters.AddWithValue("@arecuperar", arecuperar)
                cmd.Parameters.AddWithValue("@nopag", nopag)
                cmd.Parameters.AddWithValue("@anho", anho)
                cmd.Parameters.AddWithValue("@mes", mes)
                cmd.Parameters.AddWithValue("@activo", activo)
                cmd.Parameters.AddWithValue("@nroremision", nroremision)
                cmd.Parameters.AddWithValue("@multa", multa)
                cmd.Parameters.AddWithValue("@lin", dtDetalle.Rows(x).Item("LIN"))
                cmd.Parameters.AddWithValue("@codsecuencia", codsecuencia)

                lin = dtDetalle.Rows(x).Item("LIN")

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next x
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(lin.ToString)
            MsgBox(ex.ToString & lin.ToString)
            Try
                myTrans.Rollback("ModificarImportarDatos")
                MsgBox(ex.ToString & lin.ToString)
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    MsgBox(ex2.ToString & lin.ToString)
                    Return False
                End If
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function ModificarSoloMarcados(ByVal codOperacion As String, ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal mes As String, ByVal anho As String, ByVal dtDetalle As DataTable) As Boolean
        Dim lin As Long
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarImportarDatos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            For x = 0 To dtDetalle.Rows.Count - 1
                If dtDetalle.Rows(x).Item("ModificoUsuario") = "SI" Then
                    Dim agecod As String = dtDetalle.Rows(x).Item("agecod")
                    Dim cedula As String = dtDetalle.Rows(x).Item("cedula")
                    Dim interb As String = dtDetalle.Rows(x).Item("interb")
                    Dim facant As String = dtDetalle.Rows(x).Item("facant")
                    facant = facant.Replace(".", "")
                    facant = facant.Replace(",", ".")
                    Dim descant As String = dtDetalle.Rows(x).Item("descant")
                    descant = descant.Replace(".", "")
                    descant = descant.Replace(",", ".")
                    Dim saldoant As String = dtDetalle.Rows(x).Item("saldoant")
                    saldoant = saldoant.Replace(".", "")
                    saldoant = saldoant.Replace(",", ".")
                    Dim comision As String = dtDetalle.Rows(x).Item("comision")
                    comision = comision.Replace(".", "")
                    comision = comision.Replace(",", ".")
                    Dim factura As String = dtDetalle.Rows(x).Item("factura")
                    factura = factura.Replace(".", "")
                    factura = factura.Replace(",", ".")
                    Dim descuento As String = dtDetalle.Rows(x).Item("descuento")
                    descuento = descuento.Replace(".", "")
                    descuento = descuento.Replace(",", ".")
                    Dim pago As String = dtDetalle.Rows(x).Item("pago")
                    pago = pago.Replace(".", "")
                    pago = pago.Replace(",", ".")
                    Dim pagoban As String = dtDetalle.Rows(x).Item("pagoban")
                    pagoban = pagoban.Replace(".", "")
                    pagoban = pagoban.Replace(",", ".")
                    Dim pagobansu As String = dtDetalle.Rows(x).Item("pagobansu")
                    pagobansu = pagobansu.Replace(".", "")
                    pagobansu = pagobansu.Replace(",", ".")
                    Dim pagoche As String = dtDetalle.Rows(x).Item("pagoche")
                    pagoche = pagoche.Replace(".", "")
                    pagoche = pagoche.Replace(",", ".")
                    Dim pagoefe As String = dtDetalle.Rows(x).Item("pagoefe")
                    pagoefe = pagoefe.Replace(".", "")
                    pagoefe = pagoefe.Replace(",", ".")
                    Dim tcash As String = dtDetalle.Rows(x).Item("tcash")
                    tcash = tcash.Replace(".", "")
                    tcash = tcash.Replace(",", ".")
                    Dim deposito As String = dtDetalle.Rows(x).Item("deposito")
                    deposito = deposito.Replace(".", "")
                    deposito = deposito.Replace(",", ".")
                    Dim retencion As String = dtDetalle.Rows(x).Item("retencion")
                    retencion = retencion.Replace(".", "")
                    retencion = retencion.Replace(",", ".")
                    Dim apagar As String = dtDetalle.Rows(x).Item("apagar")
                    apagar = apagar.Replace(".", "")
                    apagar = apagar.Replace(",", ".")
                    Dim arecuperar As String = dtDetalle.Rows(x).Item("arecuperar")
                    arecuperar = arecuperar.Replace(".", "")
                    arecuperar = arecuperar.Replace(",", ".")
                    Dim nopag As String = dtDetalle.Rows(x).Item("nopag")
                    nopag = nopag.Replace(".", "")
                    nopag = nopag.Replace(",", ".")
                    anho = dtDetalle.Rows(x).Item("anho")
                    mes = dtDetalle.Rows(x).Item("mes")
                    Dim activo As String = dtDetalle.Rows(x).Item("activo")
                    Dim nroremision As String = dtDetalle.Rows(x).Item("nroremision")
                    Dim multa As String = dtDetalle.Rows(x).Item("multa")
                    multa = multa.Replace(".", "")
                    multa = multa.Replace(",", ".")
                    Dim estado As Integer
                    If dtDetalle.Rows(x).Item("CONCILIAR") = True Then
                        estado = 1
                        apagar = 0 'al dar visto desde el excel toma automaticamente el cobro por banco
                    Else
                        estado = 0
                    End If

                    Dim db As Integer
                    If dtDetalle.Rows(x).Item("DB") = True Then
                        db = 1
                    Else
                        db = 0
                    End If

                    Dim mnpda As Integer
                    If dtDetalle.Rows(x).Item("MNPDA") = True Then
                        mnpda = 1
                    Else
                        mnpda = 0
                    End If

                    Dim chemi As Integer
                    If dtDetalle.Rows(x).Item("CHEMI") = True Then
                        chemi = 1
                    Else
                        chemi = 0
                    End If

                    Dim chpda As Integer
                    If dtDetalle.Rows(x).Item("CHPDA") = True Then
                        chpda = 1
                    Else
                        chpda = 0
                    End If

                    Dim dbsu As Integer
                    If dtDetalle.Rows(x).Item("DBSU") = True Then
                        dbsu = 1
                    Else
                        dbsu = 0
                    End If

                    Dim giros As Integer
                    If dtDetalle.Rows(x).Item("giros") = True Then
                        giros = 1
                    Else
                        giros = 0
                    End If

                    Dim MINICARGA As Integer
                    If dtDetalle.Rows(x).Item("minicarga") = True Then
                        MINICARGA = 1
                    Else
                        MINICARGA = 0
                    End If

                    Dim CONTRARECIBOS As Integer ' no hay en este comiban
                    If dtDetalle.Rows(x).Item("contrarecibos") = True Then
                        CONTRARECIBOS = 1
                    Else
                        CONTRARECIBOS = 0
                    End If

                    sql = ""

                    sql = " UPDATE COMIBANDETALLE SET  facant = @facant,  descant = @descant,  saldoant = @saldoant,  comision = @comision,  factura = @factura,  descuento = @descuento,  retencion = @retencion,  apagar = @apagar,  arecuperar = @arecuperar,  nopag = @nopag,  multa = @multa,  estado = " & estado & ",  codusuario = " & codUsuario & ",  cedula = @cedula,  interb = @interb,  PAGOBAN = @pagoban , /**/  PAGOBANSU = @pagobansu , /**/  PAGOEFE = @pagoefe ,  PAGOCHE = @pagoche ,  TCASH = @tcash ,  DB = " & db & ",  MNPDA = " & mnpda & ",  CHEMI = " & chemi & ",  CHPDA = " & chpda & ", /**/  DBSU = " & dbsu & ", /**/  ESTADOGIROS = " & giros & ",  ESTADOMINI = " & MINICARGA & ",  ESTADOCONTRARECIBOS = " & CONTRARECIBOS & "  WHERE CODOPERACION = @codoperacion   AND CODSECUENCIA = 0 and AGECOD = @agecod  "
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@facant", facant)
                    cmd.Parameters.AddWithValue("@descant", descant)
                    cmd.Parameters.AddWithValue("@saldoant", saldoant)
                    cmd.Parameters.AddWithValue("@comision", comision)
                    cmd.Parameters.AddWithValue("@factura", factura)
                    cmd.Parameters.AddWithValue("@descuento", descuento)
                    cmd.Parameters.AddWithValue("@retencion", retencion)
                    cmd.Parameters.AddWithValue("@apagar", apagar)
                    cmd.Parameters.AddWithValue("@arecuperar", arecuperar)
                    cmd.Parameters.AddWithValue("@nopag", nopag)
                    cmd.Parameters.AddWithValue("@multa", multa)
                    cmd.Parameters.AddWithValue("@cedula", cedula)
                    cmd.Parameters.AddWithValue("@interb", interb)
                    cmd.Parameters.AddWithValue("@pagoban", pagoban)
                    cmd.Parameters.AddWithValue("@pagobansu", pagobansu)
                    cmd.Parameters.AddWithValue("@pagoefe", pagoefe)
                    cmd.Parameters.AddWithValue("@pagoche", pagoche)
                    cmd.Parameters.AddWithValue("@tcash", tcash)
                    cmd.Parameters.AddWithValue("@codoperacion", codOperacion)
                    cmd.Parameters.AddWithValue("@agecod", agecod)
                    lin = dtDetalle.Rows(x).Item("LIN")

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If
            Next x
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(lin.ToString)
            MsgBox(ex.ToString & lin.ToString)
            Try
                myTrans.Rollback("ModificarImportarDatos")
                MsgBox(ex.ToString & lin.ToString)
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    MsgBox(ex2.ToString & lin.ToString)
                    Return False
                End If
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function ModificarSoloLinea(ByVal codOperacion As String, ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal mes As String, ByVal anho As String, ByVal dtDetalle As DataTable) As Boolean
        Dim lin As Long
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarImportarDatos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            For x = 0 To dtDetalle.Rows.Count - 1
                Dim agecod As String = dtDetalle.Rows(x).Item("agecod")
                Dim cedula As String = dtDetalle.Rows(x).Item("cedula")
                Dim interb As String = dtDetalle.Rows(x).Item("interb")
                Dim facant As String = dtDetalle.Rows(x).Item("facant")
                facant = facant.Replace(".", "")
                facant = facant.Replace(",", ".")
                Dim descant As String = dtDetalle.Rows(x).Item("descant")
                descant = descant.Replace(".", "")
                descant = descant.Replace(",", ".")
                Dim saldoant As String = dtDetalle.Rows(x).Item("saldoant")
                saldoant = saldoant.Replace(".", "")
                saldoant = saldoant.Replace(",", ".")
                Dim comision As String = dtDetalle.Rows(x).Item("comision")
                comision = comision.Replace(".", "")
                comision = comision.Replace(",", ".")
                Dim factura As String = dtDetalle.Rows(x).Item("factura")
                factura = factura.Replace(".", "")
                factura = factura.Replace(",", ".")
                Dim descuento As String = dtDetalle.Rows(x).Item("descuento")
                descuento = descuento.Replace(".", "")
                descuento = descuento.Replace(",", ".")
                Dim pago As String = dtDetalle.Rows(x).Item("pago")
                pago = pago.Replace(".", "")
                pago = pago.Replace(",", ".")
                Dim pagoban As String = dtDetalle.Rows(x).Item("pagoban")
                pagoban = pagoban.Replace(".", "")
                pagoban = pagoban.Replace(",", ".")
                Dim pagobansu As String = dtDetalle.Rows(x).Item("pagobansu")
                pagobansu = pagobansu.Replace(".", "")
                pagobansu = pagobansu.Replace(",", ".")
                Dim pagoche As String = dtDetalle.Rows(x).Item("pagoche")
                pagoche = pagoche.Replace(".", "")
                pagoche = pagoche.Replace(",", ".")
                Dim pagoefe As String = dtDetalle.Rows(x).Item("pagoefe")
                pagoefe = pagoefe.Replace(".", "")
                pagoefe = pagoefe.Replace(",", ".")
                Dim tcash As String = dtDetalle.Rows(x).Item("tcash")
                tcash = tcash.Replace(".", "")
                tcash = tcash.Replace(",", ".")
                Dim deposito As String = dtDetalle.Rows(x).Item("deposito")
                deposito = deposito.Replace(".", "")
                deposito = deposito.Replace(",", ".")
                Dim retencion As String = dtDetalle.Rows(x).Item("retencion")
                retencion = retencion.Replace(".", "")
                retencion = retencion.Replace(",", ".")
                Dim apagar As String = dtDetalle.Rows(x).Item("apagar")
                apagar = apagar.Replace(".", "")
                apagar = apagar.Replace(",", ".")
                Dim arecuperar As String = dtDetalle.Rows(x).Item("arecuperar")
                arecuperar = arecuperar.Replace(".", "")
                arecuperar = arecuperar.Replace(",", ".")
                Dim nopag As String = dtDetalle.Rows(x).Item("nopag")
                nopag = nopag.Replace(".", "")
                nopag = nopag.Replace(",", ".")
                anho = dtDetalle.Rows(x).Item("anho")
                mes = dtDetalle.Rows(x).Item("mes")
                Dim activo As String = dtDetalle.Rows(x).Item("activo")
                Dim nroremision As String = dtDetalle.Rows(x).Item("nroremision")
                Dim multa As String = dtDetalle.Rows(x).Item("multa")
                multa = multa.Replace(".", "")
                multa = multa.Replace(",", ".")
                Dim estado As Integer
                If dtDetalle.Rows(x).Item("CONCILIAR") = True Then
                    estado = 1
                Else
                    estado = 0
                End If

                sql = ""

                sql = " UPDATE COMIBANDETALLE SET  facant = @facant,  descant = @descant,  saldoant = @saldoant,  comision = @comision,  factura = @factura,  descuento = @descuento,  retencion = @retencion,  apagar = @apagar,  arecuperar = @arecuperar,  nopag = @nopag,  estado = " & estado & ",  codusuario = " & codUsuario & ",  cedula = @cedula,  multa = @multa,  interb = @interb  WHERE CODOPERACION = @codoperacion   AND CODSECUENCIA = 0 and AGECOD = @agecod"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@facant", facant)
                cmd.Parameters.AddWithValue("@descant", descant)
                cmd.Parameters.AddWithValue("@saldoant", saldoant)
                cmd.Parameters.AddWithValue("@comision", comision)
                cmd.Parameters.AddWithValue("@factura", factura)
                cmd.Parameters.AddWithValue("@descuento", descuento)
                cmd.Parameters.AddWithValue("@retencion", retencion)
                cmd.Parameters.AddWithValue("@apagar", apagar)
                cmd.Parameters.AddWithValue("@arecuperar", arecuperar)
                cmd.Parameters.AddWithValue("@nopag", nopag)
                cmd.Parameters.AddWithValue("@cedula", cedula)
                cmd.Parameters.AddWithValue("@multa", multa)
                cmd.Parameters.AddWithValue("@interb", interb)
                cmd.Parameters.AddWithValue("@codoperacion", codOperacion)
                cmd.Parameters.AddWithValue("@agecod", agecod)
                lin = dtDetalle.Rows(x).Item("LIN")

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next x
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(lin.ToString)
            MsgBox(ex.ToString & lin.ToString)
            Try
                myTrans.Rollback("ModificarImportarDatos")
                MsgBox(ex.ToString & lin.ToString)
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    MsgBox(ex2.ToString & lin.ToString)
                    Return False
                End If
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function


#End Region

#Region "Eliminar"
    Public Function Eliminar(ByVal codigo As String, ByVal detalle As DataTable, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarImportarDatos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM COMIBANDETALLE WHERE CODOPERACION = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""
            sql = "DELETE FROM COMIBAN WHERE CODOPERACION = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarImportarDatos")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
#End Region

#Region "DsRecorrerCodigo"
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        da = New SqlDataAdapter

        sql = ""
        sql = "SELECT CODOPERACION AS CODOPERACION FROM COMIBAN "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return (dtCodigo)
    End Function
#End Region

#Region "DsVerifica Si se subio el mes"
    Public Function DsVerifica(ByVal mes As String, ByVal ano As String, ByVal agecod As String) As DataTable
        dtverifica.Rows.Clear()
        ser.Abrir(sqlc)
        da = New SqlDataAdapter

        sql = ""
        sql = " SELECT D.agecod FROM COMIBAN C INNER JOIN COMIBANDETALLE D ON D.CODOPERACION = C.CODOPERACION  WHERE C.MES = @mes AND C.ANHO = @anho AND D.AGECOD = @agecod  "
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@mes", mes)
        cmd.Parameters.AddWithValue("@anho", ano)
        cmd.Parameters.AddWithValue("@agecod", agecod)

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtverifica)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return (dtverifica)
    End Function
#End Region

#Region "DsRecorrerDescripcion"
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtCarga.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT  ANHO, MES, CONVERT(VARCHAR(10),fechacomprobantesdesde,103) AS fechacomprobantesdesde, CONVERT(VARCHAR(10),fechacomprobanteshasta,103) AS fechacomprobanteshasta " & _
              "  FROM COMIBAN I " & _
              " WHERE I.CODOPERACION = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandTimeout = 300000
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCarga)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return (dtCarga)
    End Function
#End Region

#Region "DsRecorrerDetalle"
    Public Function DsRecorrerDetalle(ByVal codigo As Long) As DataTable
        If dt Is Nothing Then dt = New DataTable("DETALLE")
        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT CONVERT(VARCHAR(10),ID.FECHA_MOV,103) AS FECHA_MOV , RTRIM(ID.TIPO_MOV) AS TIPO_MOV, " & _
            " ID.COMPROBANTENRO AS COMPROBANTE,ISNULL(ID.IMPORTEC,0) AS IMPORTEC ,ISNULL(ID.IMPORTED,0) AS IMPORTED " & _
              " FROM IMPORTARDATOSDETALLE ID" & _
            " INNER JOIN IMPORTARDATOS I ON I.CODOPERACION = ID.CODOPERACION " & _
              " WHERE ID.CODOPERACION = " & codigo & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return (dt)
    End Function
#End Region

#Region "DsRecorrerDetalleDuplicados"
    Public Function DsRecorrerDetalleDuplicados(ByVal codigo As Long) As DataTable
        dtaux.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT * FROM IMPORTARDATOSDETALLE af " & _
            " WHERE (SELECT COUNT(a.comprobantenro) FROM importardatosdetalle a " & _
            " where af.comprobantenro=a.comprobantenro and af.codoperacion=a.codoperacion ) > 1 " & _
            " AND af.codoperacion = " & codigo & " " & _
            " order by comprobantenro "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtaux)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return (dtaux)
    End Function
#End Region

#Region "Consulta"
    Public Function DsRecorrerConsulta(ByVal condicion As String, ByVal codEmpresa As Long) As DataTable
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtConsulta)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return (dtConsulta)
    End Function
#End Region

#Region "Importar"
    Public Function Importar(ByVal Libro As String, ByVal Hoja As String, ByVal Rango As String) As DataTable
        Dim ConStr As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & Libro & ";Extended Properties=""Excel 12.0 Xml;HDR=YES;"""
        Dim Conexion As OleDbConnection = New OleDbConnection(ConStr)
        Try
            If System.IO.File.Exists(Libro) = False Then
                MsgBox("No se encontró el Libro: " & Libro, MsgBoxStyle.Critical, "Ruta no válida")
                Exit Function
            End If
        Catch ex As Exception
        End Try

        Dim Adaptador As New OleDbDataAdapter("Select *  From [" & Hoja & "$]", Conexion)
        Dim Datos As New DataTable
        Try
            Adaptador.Fill(Datos)
        Catch ex As Exception
            MsgBox("Error.... Verifique el Ubicación del Archivo y el Nombre de la Hoja... " & vbCrLf & "De lo Contrario comuniquese con el Administrador del Sistema..", MsgBoxStyle.Critical, "Ingreso Producto por Planilla")
        End Try

        Importar = Datos
    End Function
#End Region

#Region "DsRecorrerFilas"
    Public Function DsRecorrerFilas_viejo(ByVal codigo As String, ByVal FECHA1 As String, ByVal FECHA2 As String) As DataTable
        dtCarga.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT CODOPERACION, supcod , supervisor, agecod , cedula , interb , telefono , agente , nombre , nombres, nombreb , facant , descant , saldoant , comision , factura , descuento , pago , pagoban , /**/ ISNULL(pagobansu,0) As pagobansu , /**/ pagoche , pagoefe , tcash , deposito , retencion , apagar , arecuperar , nopag , anho , mes , activo , nroremision , isnull(codsecuencia,0) as codsecuencia, ISNULL(multa,0) AS multa, " & _
              " LINEANUMERO, ISNULL(ESTADO,0) AS ESTADO," & _
              " ISNULL(CD.DB,0) AS DB , ISNULL(CD.MNPDA,0) AS MNPDA, ISNULL(CD.CHEMI,0) AS CHEMI," & _
              " ISNULL(CD.CHPDA,0) AS CHPDA, ISNULL(CD.DBSU,0) AS DBSU, " & _
              " ISNULL(CD.ADELANTO ,0) AS ADELANTO , ISNULL(CD.ESTADOMINI,0) AS ESTADOMINI, ISNULL(CD.ESTADOGIROS ,0) AS ESTADOGIRO, ISNULL(CD.ESTADOCONTRARECIBOS ,0) AS ESTADOCONTRARECIBOS, ISNULL(CD.REC,0) AS REC, " & _
              " (SELECT CASE WHEN (CODSECUENCIA > 0) THEN " & _
              "  ISNULL((SELECT SUM(TOTALCOMPRA) FROM COMPRAS CO with (nolock ) " & _
              "   INNER JOIN SUCURSAL S ON CO.CODSUCURSAL = S.CODSUCURSAL " & _
              "   WHERE CO.CODCOMPRA IN ( SELECT CODCOMPRA FROM COMPRASDETALLE CDE " & _
              "   INNER JOIN PRODUCTOS PRO ON PRO.CODPRODUCTO = CDE.CODPRODUCTO " & _
              "    INNER JOIN FAMILIA FA ON FA.CODFAMILIA = PRO.CODFAMILIA " & _
              "    WHERE FA.NUMFAMILIA = '500') " & _
              "   AND RTRIM(CO.NUMEROTOL) = CD.AGECOD AND CO.CODSECUENCIA = CD.CODSECUENCIA " & _
              " AND CO.FECHACOMPRA  >= '" & FECHA1 & "' AND CO.FECHACOMPRA <= '" & FECHA2 & "'),0) " & _
              "  WHEN (CODSECUENCIA = 0 OR CODSECUENCIA IS NULL) THEN " & _
              "  ISNULL((SELECT SUM(TOTALCOMPRA) FROM COMPRAS CO with (nolock ) " & _
              "   INNER JOIN SUCURSAL S ON CO.CODSUCURSAL = S.CODSUCURSAL " & _
              "   WHERE CO.CODCOMPRA IN ( SELECT CODCOMPRA FROM COMPRASDETALLE CDE " & _
              "   INNER JOIN PRODUCTOS PRO ON PRO.CODPRODUCTO = CDE.CODPRODUCTO " & _
              "    INNER JOIN FAMILIA FA ON FA.CODFAMILIA = PRO.CODFAMILIA " & _
              "    WHERE FA.NUMFAMILIA = '500') " & _
              "   AND RTRIM(CO.NUMEROTOL) = CD.AGECOD AND CO.CODSECUENCIA IS NULL " & _
              " AND CO.FECHACOMPRA  >= '" & FECHA1 & "' AND CO.FECHACOMPRA <= '" & FECHA2 & "'),0) " & _
              "  END ) AS TOTALCOMPRA, " & _
              "    (SELECT CASE WHEN (CODSECUENCIA > 0) THEN " & _
              "          ISNULL((SELECT SUM(IMPORTECOBRO) FROM COBRANZAS CO with (nolock ) " & _
              "           INNER JOIN SUCURSAL S ON CO.CODSUCURSAL = S.CODSUCURSAL " & _
              "             INNER JOIN CLIENTES CL ON CO.CODCLIENTE = CL.CODCLIENTE " & _
              "              INNER JOIN PROVEEDOR P ON CL.CODPROVEEDOR = P.CODPROVEEDOR " & _
              "             INNER JOIN TIPOFORMACOBRO TF ON TF.CODFORCOBRO = CO.CODFORCOBRO " & _
              "             WHERE RTRIM(P.NUMEROTOL) = CD.AGECOD  AND CO.CODCOMPROBANTE > 0 AND CO.CODSECUENCIA = CD.CODSECUENCIA " & _
              " AND CO.FECHACOBRO  >= '" & FECHA1 & "' AND CO.FECHACOBRO <= '" & FECHA2 & "' AND TF.NUMFORCOBRO = 'REC'),0) " & _
              "  WHEN (CODSECUENCIA = 0 OR CODSECUENCIA IS NULL) THEN " & _
              "          ISNULL((SELECT SUM(IMPORTECOBRO) FROM COBRANZAS CO with (nolock ) " & _
              "           INNER JOIN SUCURSAL S ON CO.CODSUCURSAL = S.CODSUCURSAL " & _
              "             INNER JOIN CLIENTES CL ON CO.CODCLIENTE = CL.CODCLIENTE " & _
              "              INNER JOIN PROVEEDOR P ON CL.CODPROVEEDOR = P.CODPROVEEDOR " & _
              "             INNER JOIN TIPOFORMACOBRO TF ON TF.CODFORCOBRO = CO.CODFORCOBRO " & _
              "             WHERE RTRIM(P.NUMEROTOL) = CD.AGECOD  AND CO.CODCOMPROBANTE > 0 AND CO.CODSECUENCIA IS NULL " & _
              " AND CO.FECHACOBRO  >= '" & FECHA1 & "' AND CO.FECHACOBRO <= '" & FECHA2 & "' AND TF.NUMFORCOBRO = 'REC'),0) " & _
              "  END ) AS  TOTALDESCUENTO, " & _
              "    (SELECT CASE WHEN (CODSECUENCIA > 0) THEN " & _
              "  ISNULL((SELECT SUM(IMPORTEIVA) FROM PAGORETENFACTURA PR with (nolock ) " & _
              "    INNER JOIN COMPRAS CO ON CO.CODCOMPRA = PR.CODCOMPRA " & _
              "   INNER JOIN SUCURSAL S ON CO.CODSUCURSAL = S.CODSUCURSAL " & _
              "   WHERE CO.CODCOMPRA IN ( SELECT CODCOMPRA FROM COMPRASDETALLE CDE " & _
              "   INNER JOIN PRODUCTOS PRO ON PRO.CODPRODUCTO = CDE.CODPRODUCTO " & _
              "    INNER JOIN FAMILIA FA ON FA.CODFAMILIA = PRO.CODFAMILIA " & _
              "    WHERE FA.NUMFAMILIA = '500') " & _
              "   AND RTRIM(CO.NUMEROTOL) = CD.AGECOD AND CO.CODSECUENCIA = CD.CODSECUENCIA AND CO.FECHACOMPRA  >= '" & FECHA1 & "' AND CO.FECHACOMPRA <= '" & FECHA2 & "'),0) " & _
              "  WHEN (CODSECUENCIA = 0 OR CODSECUENCIA IS NULL) THEN " & _
              "  ISNULL((SELECT SUM(IMPORTEIVA) FROM PAGORETENFACTURA PR with (nolock ) " & _
              "    INNER JOIN COMPRAS CO ON CO.CODCOMPRA = PR.CODCOMPRA " & _
              "   INNER JOIN SUCURSAL S ON CO.CODSUCURSAL = S.CODSUCURSAL " & _
              "   WHERE CO.CODCOMPRA IN ( SELECT CODCOMPRA FROM COMPRASDETALLE CDE " & _
              "   INNER JOIN PRODUCTOS PRO ON PRO.CODPRODUCTO = CDE.CODPRODUCTO " & _
              "    INNER JOIN FAMILIA FA ON FA.CODFAMILIA = PRO.CODFAMILIA " & _
              "    WHERE FA.NUMFAMILIA = '500') " & _
              "   AND RTRIM(CO.NUMEROTOL) = CD.AGECOD AND CO.CODSECUENCIA IS NULL AND CO.FECHACOMPRA  >= '" & FECHA1 & "' AND CO.FECHACOMPRA <= '" & FECHA2 & "'),0) " & _
              " END ) AS TOTALRETENCION, " & _
              "   isnull((SELECT count(codtipopago) FROM COMPRAS CO with (nolock ) " & _
              "            INNER JOIN SUCURSAL S ON CO.CODSUCURSAL = S.CODSUCURSAL " & _
              "     INNER JOIN COMPRASFORMAPAGO CF ON CF.CODCOMPRA = CO.CODCOMPRA AND CF.CODTIPOPAGO = 10 " & _
              "  WHERE CO.CODCOMPRA IN ( SELECT CODCOMPRA FROM COMPRASDETALLE CDE " & _
              "   INNER JOIN PRODUCTOS PRO ON PRO.CODPRODUCTO = CDE.CODPRODUCTO " & _
              "    INNER JOIN FAMILIA FA ON FA.CODFAMILIA = PRO.CODFAMILIA " & _
              "    WHERE FA.NUMFAMILIA = '500') " & _
              "   AND RTRIM(CO.NUMEROTOL) = CD.AGECOD AND CO.CODSECUENCIA IS NULL AND CO.NUMEROTOL <> '' AND CO.FECHACOMPRA  >= '" & FECHA1 & "' AND CO.FECHACOMPRA <= '" & FECHA2 & "'),0) as DEBITOBANCARIO " & _
              " FROM COMIBANDETALLE CD with (nolock ) " & _
              " WHERE CODOPERACION = " & codigo & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandTimeout = 300000
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCarga)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return (dtCarga)
    End Function
    Public Function DsRecorrerFilas(ByVal codigo As String, ByVal FECHA1 As String, ByVal FECHA2 As String) As DataTable
        dtCarga.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT CODOPERACION, " & vbCrLf & _
             " supcod , " & vbCrLf & _
             " supervisor, " & vbCrLf & _
             " agecod , " & vbCrLf & _
             " cedula , " & vbCrLf & _
             " interb , " & vbCrLf & _
             " CD.telefono , " & vbCrLf & _
             " agente , " & vbCrLf & _
             " CD.nombre , " & vbCrLf & _
             " nombres, " & vbCrLf & _
             " nombreb , " & vbCrLf & _
             " facant , " & vbCrLf & _
             " descant , " & vbCrLf & _
             " saldoant , " & vbCrLf & _
             " comision , " & vbCrLf & _
             " factura , " & vbCrLf & _
             " descuento , " & vbCrLf & _
             " pago , " & vbCrLf & _
             " pagoban , " & vbCrLf & _
             " /**/ " & vbCrLf & _
             " ISNULL(pagobansu,0) As pagobansu , " & vbCrLf & _
             " /**/ " & vbCrLf & _
             " pagoche , " & vbCrLf & _
             " pagoefe , " & vbCrLf & _
             " tcash , " & vbCrLf & _
             " deposito , " & vbCrLf & _
             " retencion , " & vbCrLf & _
             " apagar , " & vbCrLf & _
             " arecuperar , " & vbCrLf & _
             " nopag , " & vbCrLf & _
             " anho , " & vbCrLf & _
             " mes , " & vbCrLf & _
             " activo , " & vbCrLf & _
             " nroremision , isnull(codsecuencia,0) as codsecuencia, ISNULL(multa,0) AS multa, " & vbCrLf & _
             " LINEANUMERO, ISNULL(ESTADO,0) AS ESTADO, " & vbCrLf & _
             " " & vbCrLf & _
             " ISNULL(CD.DB,0) AS DB , ISNULL(CD.MNPDA,0) AS MNPDA, ISNULL(CD.CHEMI,0) AS CHEMI, " & vbCrLf & _
             " ISNULL(CD.CHPDA,0) AS CHPDA, ISNULL(CD.DBSU,0) AS DBSU, " & vbCrLf & _
             " ISNULL(CD.ADELANTO ,0) AS ADELANTO , ISNULL(CD.ESTADOMINI,0) AS ESTADOMINI, ISNULL(CD.ESTADOGIROS ,0) AS ESTADOGIRO, ISNULL(CD.ESTADOCONTRARECIBOS ,0) AS ESTADOCONTRARECIBOS, ISNULL(CD.REC,0) AS REC, " & vbCrLf & _
             " (SELECT CASE WHEN (CODSECUENCIA > 0) THEN " & vbCrLf & _
             "       ISNULL((SELECT SUM(TOTALCOMPRA) FROM COMPRAS CO with (nolock )  " & vbCrLf & _
             "               INNER JOIN SUCURSAL S ON CO.CODSUCURSAL = S.CODSUCURSAL  " & vbCrLf & _
             "               WHERE CO.CODCOMPRA IN ( SELECT CODCOMPRA FROM COMPRASDETALLE CDE  " & vbCrLf & _
             "               INNER JOIN PRODUCTOS PRO ON PRO.CODPRODUCTO = CDE.CODPRODUCTO   " & vbCrLf & _
             "               INNER JOIN FAMILIA FA ON FA.CODFAMILIA = PRO.CODFAMILIA   " & vbCrLf & _
             "               WHERE FA.NUMFAMILIA = '13')  " & vbCrLf & _
             "               AND RTRIM(CO.NUMEROTOL) = CD.AGECOD AND CO.CODSECUENCIA = CD.CODSECUENCIA " & vbCrLf & _
             "               AND CO.FECHACOMPRA  >= '" & FECHA1 & "' AND CO.FECHACOMPRA <= '" & FECHA2 & "'), 0)  " & vbCrLf & _
             " WHEN (CODSECUENCIA = 0 OR CODSECUENCIA IS NULL) THEN " & vbCrLf & _
             "       ISNULL((SELECT SUM(TOTALCOMPRA) FROM COMPRAS CO with (nolock )  " & vbCrLf & _
             "               INNER JOIN SUCURSAL S ON CO.CODSUCURSAL = S.CODSUCURSAL  " & vbCrLf & _
             "               WHERE CO.CODCOMPRA IN ( SELECT CODCOMPRA FROM COMPRASDETALLE CDE  " & vbCrLf & _
             "               INNER JOIN PRODUCTOS PRO ON PRO.CODPRODUCTO = CDE.CODPRODUCTO   " & vbCrLf & _
             "               INNER JOIN FAMILIA FA ON FA.CODFAMILIA = PRO.CODFAMILIA   " & vbCrLf & _
             "               WHERE FA.NUMFAMILIA = '13')  " & vbCrLf & _
             "               AND RTRIM(CO.NUMEROTOL) = CD.AGECOD AND CO.CODSECUENCIA IS NULL " & vbCrLf & _
             "               AND CO.FECHACOMPRA  >= '" & FECHA1 & "' AND CO.FECHACOMPRA <= '" & FECHA2 & "'),0)  " & vbCrLf & _
             " END ) AS TOTALCOMPRA,    " & vbCrLf & _
             " ISNULL(NULLIF((SELECT CASE WHEN (CODSECUENCIA > 0) THEN " & vbCrLf & _
             "       ISNULL((SELECT SUM(IMPORTECOBRO) FROM COBRANZAS CO with (nolock )  " & vbCrLf & _
             "               INNER JOIN SUCURSAL S ON CO.CODSUCURSAL = S.CODSUCURSAL    " & vbCrLf & _
             "               INNER JOIN CLIENTES CL ON CO.CODCLIENTE = CL.CODCLIENTE     " & vbCrLf & _
             "               INNER JOIN PROVEEDOR P ON CL.CODPROVEEDOR = P.CODPROVEEDOR    " & vbCrLf & _
             "               INNER JOIN TIPOFORMACOBRO TF ON TF.CODFORCOBRO = CO.CODFORCOBRO    " & vbCrLf & _
             "               WHERE RTRIM(P.NUMEROTOL) = CD.AGECOD  AND CO.CODCOMPROBANTE > 0 AND CO.CODSECUENCIA = CD.CODSECUENCIA " & vbCrLf & _
             "               AND CO.FECHACOBRO  >= '" & FECHA1 & "' AND CO.FECHACOBRO <= '" & FECHA2 & "' AND TF.NUMFORCOBRO = 'REC'),0)  " & vbCrLf & _
             " WHEN (CODSECUENCIA = 0 OR CODSECUENCIA IS NULL) THEN " & vbCrLf & _
             "       ISNULL((SELECT SUM(IMPORTECOBRO) FROM COBRANZAS CO with (nolock )  " & vbCrLf & _
             "               INNER JOIN SUCURSAL S ON CO.CODSUCURSAL = S.CODSUCURSAL    " & vbCrLf & _
             "               INNER JOIN CLIENTES CL ON CO.CODCLIENTE = CL.CODCLIENTE     " & vbCrLf & _
             "               INNER JOIN PROVEEDOR P ON CL.CODPROVEEDOR = P.CODPROVEEDOR    " & vbCrLf & _
             "               INNER JOIN TIPOFORMACOBRO TF ON TF.CODFORCOBRO = CO.CODFORCOBRO    " & vbCrLf & _
             "               WHERE RTRIM(P.NUMEROTOL) = CD.AGECOD  AND CO.CODCOMPROBANTE > 0 AND CO.CODSECUENCIA IS NULL " & vbCrLf & _
             "               AND CO.FECHACOBRO  >= '" & FECHA1 & "' AND CO.FECHACOBRO <= '" & FECHA2 & "' AND TF.NUMFORCOBRO = 'REC'),0)  " & vbCrLf & _
             " END ),0),CD.DESCUENTO) AS TOTALDESCUENTO, " & vbCrLf & _
             " (SELECT CASE WHEN (CODSECUENCIA > 0) THEN " & vbCrLf & _
             "       ISNULL((SELECT SUM(IMPORTEIVA) FROM PAGORETENFACTURA PR with (nolock )   " & vbCrLf & _
             "               INNER JOIN COMPRAS CO ON CO.CODCOMPRA = PR.CODCOMPRA  " & vbCrLf & _
             "               INNER JOIN SUCURSAL S ON CO.CODSUCURSAL = S.CODSUCURSAL  " & vbCrLf & _
             "               WHERE CO.CODCOMPRA IN ( SELECT CODCOMPRA FROM COMPRASDETALLE CDE  " & vbCrLf & _
             "               INNER JOIN PRODUCTOS PRO ON PRO.CODPRODUCTO = CDE.CODPRODUCTO   " & vbCrLf & _
             "               INNER JOIN FAMILIA FA ON FA.CODFAMILIA = PRO.CODFAMILIA   " & vbCrLf & _
             "               WHERE FA.NUMFAMILIA = '13')  " & vbCrLf & _
             "               AND RTRIM(CO.NUMEROTOL) = CD.AGECOD AND CO.CODSECUENCIA = CD.CODSECUENCIA " & vbCrLf & _
             "               AND CO.FECHACOMPRA  >= '" & FECHA1 & "' AND CO.FECHACOMPRA <= '" & FECHA2 & "'),0)  " & vbCrLf & _
             " WHEN (CODSECUENCIA = 0 OR CODSECUENCIA IS NULL) THEN " & vbCrLf & _
             "       ISNULL((SELECT SUM(IMPORTEIVA) FROM PAGORETENFACTURA PR with (nolock )   " & vbCrLf & _
             "               INNER JOIN COMPRAS CO ON CO.CODCOMPRA = PR.CODCOMPRA  " & vbCrLf & _
             "               INNER JOIN SUCURSAL S ON CO.CODSUCURSAL = S.CODSUCURSAL  " & vbCrLf & _
             "               WHERE CO.CODCOMPRA IN ( SELECT CODCOMPRA FROM COMPRASDETALLE CDE  " & vbCrLf & _
             "               INNER JOIN PRODUCTOS PRO ON PRO.CODPRODUCTO = CDE.CODPRODUCTO   " & vbCrLf & _
             "               INNER JOIN FAMILIA FA ON FA.CODFAMILIA = PRO.CODFAMILIA   " & vbCrLf & _
             "               WHERE FA.NUMFAMILIA = '13')  " & vbCrLf & _
             "               AND RTRIM(CO.NUMEROTOL) = CD.AGECOD AND CO.CODSECUENCIA IS NULL " & vbCrLf & _
             "               AND CO.FECHACOMPRA  >= '" & FECHA1 & "' AND CO.FECHACOMPRA <= '" & FECHA2 & "'),0) " & vbCrLf & _
             " END ) AS TOTALRETENCION,    " & vbCrLf & _
             " isnull((SELECT count(codtipopago) FROM COMPRAS CO with (nolock )   " & vbCrLf & _
             "         INNER JOIN SUCURSAL S ON CO.CODSUCURSAL = S.CODSUCURSAL    " & vbCrLf & _
             "         INNER JOIN COMPRASFORMAPAGO CF ON CF.CODCOMPRA = CO.CODCOMPRA AND CF.CODTIPOPAGO = 10 " & vbCrLf & _
             "         WHERE CO.CODCOMPRA IN ( SELECT CODCOMPRA FROM COMPRASDETALLE CDE  " & vbCrLf & _
             "         INNER JOIN PRODUCTOS PRO ON PRO.CODPRODUCTO = CDE.CODPRODUCTO   " & vbCrLf & _
             "         INNER JOIN FAMILIA FA ON FA.CODFAMILIA = PRO.CODFAMILIA   " & vbCrLf & _
             "         WHERE FA.NUMFAMILIA = '13')  " & vbCrLf & _
             "         AND RTRIM(CO.NUMEROTOL) = CD.AGECOD AND CO.CODSECUENCIA IS NULL AND CO.NUMEROTOL <> '' " & vbCrLf & _
             "       AND CO.FECHACOMPRA  >= '" & FECHA1 & "' AND CO.FECHACOMPRA <= '" & FECHA2 & "'),0) as DEBITOBANCARIO, " & vbCrLf & _
             " /*ISNULL((SELECT CELGIRO FROM PROVEEDOR WHERE NUMEROTOL = CD.AGECOD),0) AS CELGIRO, " & _
             " ISNULL((SELECT CELMINI FROM PROVEEDOR WHERE NUMEROTOL = CD.AGECOD),0) AS CELMINI*/ " & _
              " ISNULL(P.CELGIRO, 0) AS CELGIRO, " & vbCrLf & _
              " ISNULL(P.CELMINI, 0) AS CELMINI " & vbCrLf & _
              " FROM COMIBANDETALLE CD with (nolock ) " & vbCrLf & _
              " LEFT OUTER JOIN PROVEEDOR P ON P.NUMEROTOL = CD.AGECOD " & vbCrLf & _
              " WHERE CODOPERACION = " & codigo & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandTimeout = 300000
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCarga)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return (dtCarga)
    End Function
#End Region

#Region "DsValidarparaEliminar"
    Public Function DsValidarparaEliminar(ByVal codigo As Long) As DataTable
        dtCarga.Rows.Clear()
        ser.Abrir(sqlc)
        da = New SqlDataAdapter

        sql = ""
        sql = "SELECT CODOPERACION AS CODOPERACION FROM IMPORTARDATOSDETALLE  WHERE CODOPERACION = " & codigo & " AND REALIZADO = 1 "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCarga)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return (dtCarga)

    End Function
#End Region

#Region "Desactivar"
    Public Function Desactivar(ByVal codOperacion As String, ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal mes As String, ByVal anho As String, ByVal dtDetalle As DataTable) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "DesactivarImportarDatos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE COMIBANDETALLE SET ACTIVO = 0 WHERE CODOPERACION = " & codOperacion & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("DesactivarImportarDatos")
                MsgBox(ex.ToString)
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    MsgBox(ex2.ToString)
                    Return False
                End If
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function
#End Region

#Region "Insertarsubplanilla"
    Public Function InsertarSubPlanilla(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal codOperacionPadre As Long, ByVal mes As String, ByVal anho As String, ByVal dtdetalle As DataTable, ByVal FECHA1 As String, ByVal FECHA2 As String, ByVal codigo_agente As String) As Boolean

        dt = dtdetalle
        Dim codOperacion As Long = funcion.Maximo("CODOPERACION", "COMIBAN") + 1
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarImportarDatos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "INSERT INTO COMIBAN(CODOPERACION,MES,ANHO, FECGRA, CODUSUARIO, CODEMPRESA, FECHACOMPROBANTESDESDE, FECHACOMPROBANTESHASTA)  VALUES ( " & codOperacion & ", @mes, @anho, GETDATE(), " & codUsuario & ", " & codEmpresa & ", @fecha1, @fecha2)"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@mes", mes)
            cmd.Parameters.AddWithValue("@anho", anho)
            cmd.Parameters.AddWithValue("@fecha1", FECHA1)
            cmd.Parameters.AddWithValue("@fecha2", FECHA2)
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            '---------Cargando la tabla de movimientos con todos los registros
            dt.Rows.Clear()
            da = New SqlDataAdapter

            sql = ""
            sql = "SELECT * FROM COMIBANDETALLE  WHERE CODOPERACION = " & codOperacionPadre & " AND agecod = @agecod "
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@agecod", codigo_agente)
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)

            For x = 0 To dt.Rows.Count - 1
                Dim supcod As String = dt.Rows(x).Item("supcod")
                Dim supervisor As String = dt.Rows(x).Item("supervisor")
                Dim agecod As String = dt.Rows(x).Item("agecod")
                Dim cedula As String = dt.Rows(x).Item("cedula")
                Dim interb As String = dt.Rows(x).Item("interb")
                Dim telefono As String = dt.Rows(x).Item("telefono")
                Dim agente As String = dt.Rows(x).Item("agente")
                Dim nombre As String = dt.Rows(x).Item("nombre")
                Dim nombres As String = dt.Rows(x).Item("nombres")
                Dim nombreb As String = dt.Rows(x).Item("nombreb")
                Dim facant As String = dt.Rows(x).Item("facant")
                Dim descant As String = dt.Rows(x).Item("descant")
                Dim saldoant As String = dt.Rows(x).Item("saldoant")
                Dim comision As String = dt.Rows(x).Item("comision")
                Dim factura As String = dt.Rows(x).Item("factura")
                Dim descuento As String = dt.Rows(x).Item("descuento")
                Dim pago As String = dt.Rows(x).Item("pago")
                Dim pagoban As String = dt.Rows(x).Item("pagoban")
                Dim pagobansu As String = dt.Rows(x).Item("pagobansu")
                Dim pagoche As String = dt.Rows(x).Item("pagoche")
                Dim pagoefe As String = dt.Rows(x).Item("pagoefe")
                Dim tcash As String = dt.Rows(x).Item("tcash")
                Dim deposito As String = dt.Rows(x).Item("deposito")
                Dim retencion As String = dt.Rows(x).Item("retencion")
                Dim apagar As String = dt.Rows(x).Item("apagar")
                Dim arecuperar As String = dt.Rows(x).Item("arecuperar")
                Dim nopag As String = dt.Rows(x).Item("nopag")
                anho = dt.Rows(x).Item("anho")
                mes = dt.Rows(x).Item("mes")
                Dim activo As String = dt.Rows(x).Item("activo")
                Dim nroremision As String = dt.Rows(x).Item("nroremision")
                Dim multa As String = dt.Rows(x).Item("multa")

                Dim estado As Integer = 0

                facant = dt.Rows(x).Item("facant")
                facant = facant.Replace(".", "")
                facant = facant.Replace(",", ".")
                descant = dt.Rows(x).Item("descant")
                descant = descant.Replace(".", "")
                descant = descant.Replace(",", ".")
                saldoant = dt.Rows(x).Item("saldoant")
                saldoant = saldoant.Replace(".", "")
                saldoant = saldoant.Replace(",", ".")
                comision = dt.Rows(x).Item("comision")
                comision = comision.Replace(".", "")
                comision = comision.Replace(",", ".")
                factura = dt.Rows(x).Item("factura")
                factura = factura.Replace(".", "")
                factura = factura.Replace(",", ".")
                descuento = dt.Rows(x).Item("descuento")
                descuento = descuento.Replace(".", "")
                descuento = descuento.Replace(",", ".")
                pago = dt.Rows(x).Item("pago")
                pago = pago.Replace(".", "")
                pago = pago.Replace(",", ".")
                pagoban = dt.Rows(x).Item("pagoban")
                pagoban = pagoban.Replace(".", "")
                pagoban = pagoban.Replace(",", ".")
                pagobansu = dt.Rows(x).Item("pagobansu")
                pagobansu = pagobansu.Replace(".", "")
                pagobansu = pagobansu.Replace(",", ".")
                pagoche = dt.Rows(x).Item("pagoche")
                pagoche = pagoche.Replace(".", "")
                pagoche = pagoche.Replace(",", ".")
                pagoefe = dt.Rows(x).Item("pagoefe")
                pagoefe = pagoefe.Replace(".", "")
                pagoefe = pagoefe.Replace(",", ".")
                tcash = dt.Rows(x).Item("tcash")
                tcash = tcash.Replace(".", "")
                tcash = tcash.Replace(",", ".")
                deposito = dt.Rows(x).Item("deposito")
                deposito = deposito.Replace(".", "")
                deposito = deposito.Replace(",", ".")
                retencion = dt.Rows(x).Item("retencion")
                retencion = retencion.Replace(".", "")
                retencion = retencion.Replace(",", ".")
                apagar = dt.Rows(x).Item("apagar")
                apagar = apagar.Replace(".", "")
                apagar = apagar.Replace(",", ".")
                arecuperar = dt.Rows(x).Item("arecuperar")
                arecuperar = arecuperar.Replace(".", "")
                arecuperar = arecuperar.Replace(",", ".")
                nopag = dt.Rows(x).Item("nopag")
                nopag = nopag.Replace(".", "")
                nopag = nopag.Replace(",", ".")
                multa = dt.Rows(x).Item("multa")
                multa = multa.Replace(".", "")
                multa = multa.Replace(",", ".")

                sql = ""
                sql = " INSERT INTO COMIBANDETALLE(CODOPERACION, supcod , supervisor, agecod , cedula , interb , telefono , agente , nombre , nombres, nombreb , facant , descant , saldoant , comision , factura , descuento , pago , pagoban , /**/ pagobansu , /**/ pagoche , pagoefe , tcash , deposito , retencion , apagar , arecuperar , nopag , anho , mes , activo , nroremision , multa ,  LINEANUMERO, estado, codusuario, codsecuencia)      VALUES(" & codOperacion & ", @supcod, @supervisor, @agecod, @cedula, @interb, @telefono, @agente, @nombre, @nombres, @nombreb, @facant, @descant, @saldoant, @comision, @factura, @descuento, @pago, @pagoban, /**/ @pagobansu, /**/ @pagoche, @pagoefe, @tcash, @deposito, @retencion, @apagar, @arecuperar, @nopag, @anho, @mes, @activo, @nroremision, @multa, " & x + 1 & ", " & estado & ", " & codUsuario & ", 0)"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@supcod", supcod)
                cmd.Parameters.AddWithValue("@supervisor", supervisor)
                cmd.Parameters.AddWithValue("@agecod", agecod)
                cmd.Parameters.AddWithValue("@cedula", cedula)
                cmd.Parameters.AddWithValue("@interb", interb)
                cmd.Parameters.AddWithValue("@telefono", telefono)
                cmd.Parameters.AddWithValue("@agente", agente)
                cmd.Parameters.AddWithValue("@nombre", nombre)
                cmd.Parameters.AddWithValue("@nombres", nombres)
                cmd.Parameters.AddWithValue("@nombreb", nombreb)
                cmd.Parameters.AddWithValue("@facant", facant)
                cmd.Parameters.AddWithValue("@descant", descant)
                cmd.Parameters.AddWithValue("@saldoant", saldoant)
                cmd.Parameters.AddWithValue("@comision", comision)
                cmd.Parameters.AddWithValue("@factura", factura)
                cmd.Parameters.AddWithValue("@descuento", descuento)
                cmd.Parameters.AddWithValue("@pago", pago)
                cmd.Parameters.AddWithValue("@pagoban", pagoban)
                cmd.Parameters.AddWithValue("@pagobansu", pagobansu)
                cmd.Parameters.AddWithValue("@pagoche", pagoche)
                cmd.Parameters.AddWithValue("@pagoefe", pagoefe)
                cmd.Parameters.AddWithValue("@tcash", tcash)
                cmd.Parameters.AddWithValue("@deposito", deposito)
                cmd.Parameters.AddWithValue("@retencion", retencion)
                cmd.Parameters.AddWithValue("@apagar", apagar)
                cmd.Parameters.AddWithValue("@arecuperar", arecuperar)
                cmd.Parameters.AddWithValue("@nopag", nopag)
                cmd.Parameters.AddWithValue("@anho", anho)
                cmd.Parameters.AddWithValue("@mes", mes)
                cmd.Parameters.AddWithValue("@activo", activo)
                cmd.Parameters.AddWithValue("@nroremision", nroremision)
                cmd.Parameters.AddWithValue("@multa", multa)
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next x
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarImportarDatos")
                MsgBox(ex.ToString)
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    MsgBox(ex2.ToString)
                    Return False
                End If
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function
#End Region

#Region "InsertarSubDetalle"
    Public Function InsertarSubDetalle(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal codOperacionPadre As Long, ByVal mes As String, ByVal anho As String, ByVal dtDetalle As DataTable, ByVal FECHA1 As String, ByVal FECHA2 As String, ByVal codigo_agente As String, ByVal codOperacion As Long) As Boolean
        dt = dtDetalle
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarImportarDatos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            dt.Rows.Clear()
            da = New SqlDataAdapter
            '-----------Aqui obtengo el secuencia de detalle
            sql = ""
            sql = "SELECT * FROM COMIBANDETALLE  WHERE CODOPERACION = " & codOperacionPadre & " AND agecod = @agecod "
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@agecod", codigo_agente)
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
            '---------

            '---------
            sql = ""
            sql = "SELECT count(codoperacion) as con FROM COMIBANDETALLE  WHERE CODOPERACION = " & codOperacion & " "
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            Dim i As Integer
            While dr.Read
                i = dr.Item("CON")
            End While
            dr.Close()
            For x = 0 To dt.Rows.Count - 1
                Dim supcod As String = dt.Rows(x).Item("supcod")
                Dim supervisor As String = dt.Rows(x).Item("supervisor")
                Dim agecod As String = dt.Rows(x).Item("agecod")
                Dim cedula As String = dt.Rows(x).Item("cedula")
                Dim interb As String = dt.Rows(x).Item("interb")
                Dim telefono As String = dt.Rows(x).Item("telefono")
                Dim agente As String = dt.Rows(x).Item("agente")
                Dim nombre As String = dt.Rows(x).Item("nombre")
                Dim nombres As String = dt.Rows(x).Item("nombres")
                Dim nombreb As String = dt.Rows(x).Item("nombreb")
                Dim facant As String = dt.Rows(x).Item("facant")
                Dim descant As String = dt.Rows(x).Item("descant")
                Dim saldoant As String = dt.Rows(x).Item("saldoant")
                Dim comision As String = dt.Rows(x).Item("comision")
                Dim factura As String = dt.Rows(x).Item("factura")
                Dim descuento As String = dt.Rows(x).Item("descuento")
                Dim pago As String = dt.Rows(x).Item("pago")
                Dim pagoban As String = dt.Rows(x).Item("pagoban")
                Dim pagobansu As String = dt.Rows(x).Item("pagobansu")
                Dim pagoche As String = dt.Rows(x).Item("pagoche")
                Dim pagoefe As String = dt.Rows(x).Item("pagoefe")
                Dim tcash As String = dt.Rows(x).Item("tcash")
                Dim deposito As String = dt.Rows(x).Item("deposito")
                Dim retencion As String = dt.Rows(x).Item("retencion")
                Dim apagar As String = dt.Rows(x).Item("apagar")
                Dim arecuperar As String = dt.Rows(x).Item("arecuperar")
                Dim nopag As String = dt.Rows(x).Item("nopag")
                anho = dt.Rows(x).Item("anho")
                mes = dt.Rows(x).Item("mes")
                Dim activo As String = dt.Rows(x).Item("activo")
                Dim nroremision As String = dt.Rows(x).Item("nroremision")
                Dim multa As String = dt.Rows(x).Item("multa")

                Dim estado As Integer = 0

                facant = dt.Rows(x).Item("facant")
                facant = facant.Replace(".", "")
                facant = facant.Replace(",", ".")
                descant = dt.Rows(x).Item("descant")
                descant = descant.Replace(".", "")
                descant = descant.Replace(",", ".")
                saldoant = dt.Rows(x).Item("saldoant")
                saldoant = saldoant.Replace(".", "")
                saldoant = saldoant.Replace(",", ".")
                comision = dt.Rows(x).Item("comision")
                comision = comision.Replace(".", "")
                comision = comision.Replace(",", ".")
                factura = dt.Rows(x).Item("factura")
                factura = factura.Replace(".", "")
                factura = factura.Replace(",", ".")
                descuento = dt.Rows(x).Item("descuento")
                descuento = descuento.Replace(".", "")
                descuento = descuento.Replace(",", ".")
                pago = dt.Rows(x).Item("pago")
                pago = pago.Replace(".", "")
                pago = pago.Replace(",", ".")
                pagoban = dt.Rows(x).Item("pagoban")
                pagoban = pagoban.Replace(".", "")
                pagoban = pagoban.Replace(",", ".")
                pagobansu = dt.Rows(x).Item("pagobansu")
                pagobansu = pagobansu.Replace(".", "")
                pagobansu = pagobansu.Replace(",", ".")
                pagoche = dt.Rows(x).Item("pagoche")
                pagoche = pagoche.Replace(".", "")
                pagoche = pagoche.Replace(",", ".")
                pagoefe = dt.Rows(x).Item("pagoefe")
                pagoefe = pagoefe.Replace(".", "")
                pagoefe = pagoefe.Replace(",", ".")
                tcash = dt.Rows(x).Item("tcash")
                tcash = tcash.Replace(".", "")
                tcash = tcash.Replace(",", ".")
                deposito = dt.Rows(x).Item("deposito")
                deposito = deposito.Replace(".", "")
                deposito = deposito.Replace(",", ".")
                retencion = dt.Rows(x).Item("retencion")
                retencion = retencion.Replace(".", "")
                retencion = retencion.Replace(",", ".")
                apagar = dt.Rows(x).Item("apagar")
                apagar = apagar.Replace(".", "")
                apagar = apagar.Replace(",", ".")
                arecuperar = dt.Rows(x).Item("arecuperar")
                arecuperar = arecuperar.Replace(".", "")
                arecuperar = arecuperar.Replace(",", ".")
                nopag = dt.Rows(x).Item("nopag")
                nopag = nopag.Replace(".", "")
                nopag = nopag.Replace(",", ".")
                multa = dt.Rows(x).Item("multa")
                multa = multa.Replace(".", "")
                multa = multa.Replace(",", ".")

                sql = ""
                sql = " INSERT INTO COMIBANDETALLE(CODOPERACION, supcod , supervisor, agecod , cedula , interb , telefono , agente , nombre , nombres, nombreb , facant , descant , saldoant , comision , factura , descuento , pago , pagoban , /**/ pagobansu , /**/ pagoche , pagoefe , tcash , deposito , retencion , apagar , arecuperar , nopag , anho , mes , activo , nroremision , multa ,  LINEANUMERO, estado, codusuario, codsecuencia)      VALUES(" & codOperacion & ", @supcod, @supervisor, @agecod, @cedula, @interb, @telefono, @agente, @nombre, @nombres, @nombreb, @facant, @descant, @saldoant, @comision, @factura, @descuento, @pago, @pagoban, /**/ @pagobansu, /**/ @pagoche, @pagoefe, @tcash, @deposito, @retencion, @apagar, @arecuperar, @nopag, @anho, @mes, @activo, @nroremision, @multa, " & i + x + 1 & ", " & estado & ", " & codUsuario & ", 0)"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@supcod", supcod)
                cmd.Parameters.AddWithValue("@supervisor", supervisor)
                cmd.Parameters.AddWithValue("@agecod", agecod)
                cmd.Parameters.AddWithValue("@cedula", cedula)
                cmd.Parameters.AddWithValue("@interb", interb)
                cmd.Parameters.AddWithValue("@telefono", telefono)
                cmd.Parameters.AddWithValue("@agente", agente)
                cmd.Parameters.AddWithValue("@nombre", nombre)
                cmd.Parameters.AddWithValue("@nombres", nombres)
                cmd.Parameters.AddWithValue("@nombreb", nombreb)
                cmd.Parameters.AddWithValue("@facant", facant)
                cmd.Parameters.AddWithValue("@descant", descant)
                cmd.Parameters.AddWithValue("@saldoant", saldoant)
                cmd.Parameters.AddWithValue("@comision", comision)
                cmd.Parameters.AddWithValue("@factura", factura)
                cmd.Parameters.AddWithValue("@descuento", descuento)
                cmd.Parameters.AddWithValue("@pago", pago)
                cmd.Parameters.AddWithValue("@pagoban", pagoban)
                cmd.Parameters.AddWithValue("@pagobansu", pagobansu)
                cmd.Parameters.AddWithValue("@pagoche", pagoche)
                cmd.Parameters.AddWithValue("@pagoefe", pagoefe)
                cmd.Parameters.AddWithValue("@tcash", tcash)
                cmd.Parameters.AddWithValue("@deposito", deposito)
                cmd.Parameters.AddWithValue("@retencion", retencion)
                cmd.Parameters.AddWithValue("@apagar", apagar)
                cmd.Parameters.AddWithValue("@arecuperar", arecuperar)
                cmd.Parameters.AddWithValue("@nopag", nopag)
                cmd.Parameters.AddWithValue("@anho", anho)
                cmd.Parameters.AddWithValue("@mes", mes)
                cmd.Parameters.AddWithValue("@activo", activo)
                cmd.Parameters.AddWithValue("@nroremision", nroremision)
                cmd.Parameters.AddWithValue("@multa", multa)
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next x
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarImportarDatos")
                MsgBox(ex.ToString)
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    MsgBox(ex2.ToString)
                    Return False
                End If
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function
#End Region

#Region "InsertarUno"

    Public Function InsertarUno(ByVal CODOPERACION As Long, ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal mes As String, ByVal anho As String, ByVal FECHA1 As String, ByVal FECHA2 As String, ByVal dtDetalle As DataTable, ByVal supcod As String, ByVal supervisor As String, ByVal agecod As String, ByVal cedula As String, ByVal interb As String, ByVal telefono As String, ByVal agente As String, ByVal nombre As String, ByVal nombres As String, ByVal nombreb As String, ByVal facant As String, ByVal descant As String, ByVal saldoant As String, ByVal comision As String, ByVal factura As String, ByVal descuento As String, ByVal pago As String, ByVal retencion As String, ByVal apagar As String, ByVal multa As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarImportarDatos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim lin As Integer = dtDetalle.Rows.Count + 1
            Estado = 0
            sql = ""
            sql = " INSERT INTO COMIBANDETALLE(CODOPERACION, supcod , supervisor, agecod , cedula , interb , telefono , agente , nombre , nombres, nombreb , facant , descant , saldoant , comision , factura , descuento , pago , pagoban , /**/ pagobansu , /**/ pagoche , pagoefe , tcash , deposito , retencion , apagar , arecuperar , nopag , anho , mes , activo , nroremision , multa,  LINEANUMERO, estado, codusuario, codsecuencia)      VALUES(" & CODOPERACION & ", @supcod, @supervisor, @agecod, @cedula, @interb, @telefono, @agente, @nombre, @nombres, @nombreb, @facant, @descant, @saldoant, @comision, @factura, @descuento, @pago, " & 0 & ", /**/ " & 0 & ", /**/ " & 0 & ", " & 0 & ", " & 0 & ", " & 0 & ", @retencion, @apagar, " & 0 & ", " & 0 & ", @anho, @mes, 1, '0', @multa, " & lin & ", @estado, " & codUsuario & ", 0)"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@supcod", supcod)
            cmd.Parameters.AddWithValue("@supervisor", supervisor)
            cmd.Parameters.AddWithValue("@agecod", agecod)
            cmd.Parameters.AddWithValue("@cedula", cedula)
            cmd.Parameters.AddWithValue("@interb", interb)
            cmd.Parameters.AddWithValue("@telefono", telefono)
            cmd.Parameters.AddWithValue("@agente", agente)
            cmd.Parameters.AddWithValue("@nombre", nombre)
            cmd.Parameters.AddWithValue("@nombres", nombres)
            cmd.Parameters.AddWithValue("@nombreb", nombreb)
            cmd.Parameters.AddWithValue("@facant", facant)
            cmd.Parameters.AddWithValue("@descant", descant)
            cmd.Parameters.AddWithValue("@saldoant", saldoant)
            cmd.Parameters.AddWithValue("@comision", comision)
            cmd.Parameters.AddWithValue("@factura", factura)
            cmd.Parameters.AddWithValue("@descuento", descuento)
            cmd.Parameters.AddWithValue("@pago", pago)
            cmd.Parameters.AddWithValue("@retencion", retencion)
            cmd.Parameters.AddWithValue("@apagar", apagar)
            cmd.Parameters.AddWithValue("@anho", anho)
            cmd.Parameters.AddWithValue("@mes", mes)
            cmd.Parameters.AddWithValue("@estado", Estado)
            cmd.Parameters.AddWithValue("@multa", multa)
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarImportarDatos")
                MsgBox(ex.ToString)
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    MsgBox(ex2.ToString)
                    Return False
                End If
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function


#End Region

#Region "DsFormaPago"
    Public Function DsFormaPago(ByVal codigoAge As String, ByVal FECHA1 As String, ByVal FECHA2 As String) As DataTable
        dtFormaPago.Rows.Clear()
        ser.Abrir(sqlc)
        da = New SqlDataAdapter

        sql = ""
        sql = " SELECT ISNULL(TP.NUMTIPOPAGO,'') AS NUMTIPOPAGO, ISNULL(CP.IMPORTE, 0) AS IMPORTE " & _
              " FROM COMPRAS CO " & _
              " INNER JOIN COMPRASFORMAPAGO CP ON CP.CODCOMPRA = CO.CODCOMPRA " & _
              " INNER JOIN TIPOPAGO TP ON TP.CODTIPOPAGO = CP.CODTIPOPAGO " & _
              " WHERE CO.CODCOMPRA IN ( SELECT CODCOMPRA FROM COMPRASDETALLE CDE  " & _
              " INNER JOIN PRODUCTOS PRO ON PRO.CODPRODUCTO = CDE.CODPRODUCTO   " & _
              " INNER JOIN FAMILIA FA ON FA.CODFAMILIA = PRO.CODFAMILIA     " & _
              " WHERE FA.NUMFAMILIA = '13')   " & _
              " /*AND CO.CODSECUENCIA IS NULL*/ " & _
              " AND CO.FECHACOMPRA  >= @fecha1 " & _
              " AND CO.FECHACOMPRA <= @fecha2 " & _
              " AND RTRIM(CO.NUMEROTOL) = @codigoAge "
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@fecha1", FECHA1)
        cmd.Parameters.AddWithValue("@fecha2", FECHA2)
        cmd.Parameters.AddWithValue("@codigoAge", codigoAge)


        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtFormaPago)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return (dtFormaPago)
    End Function
#End Region

#Region "ImportarExPrecio"
    Public Function ImportarEXPRECIO(ByVal Libro As String, ByVal Hoja As String, ByVal Rango As String) As DataTable
        Dim ConStr As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & Libro & ";Extended Properties=""Excel 12.0 Xml;HDR=no;"""
        Dim Conexion As OleDbConnection = New OleDbConnection(ConStr)
        Try
            If System.IO.File.Exists(Libro) = False Then
                MsgBox("No se encontró el Libro: " & Libro, MsgBoxStyle.Critical, "Ruta no válida")
                Exit Function
            End If
        Catch ex As Exception
        End Try

        Dim Adaptador As New OleDbDataAdapter("Select *  From [" & Hoja & "$]", Conexion)
        Dim Datos As New DataTable
        Try
            Adaptador.Fill(Datos)
        Catch ex As Exception
            MsgBox("Error.... Verifique el Ubicación del Archivo y el Nombre de la Hoja... " & vbCrLf & "De lo Contrario comuniquese con el Administrador del Sistema..", MsgBoxStyle.Critical, "Ingreso Producto por Planilla")
        End Try

        ImportarEXPRECIO = Datos
    End Function
#End Region

#End Region
End Class
