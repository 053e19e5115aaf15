Imports System.Data.SqlClient

''' <summary>
''' What the Transferencia screen calls: a transfer with the data of its delivery note (customer
''' price type, timbrado, reason and date of the move, cities and departments of departure and
''' arrival, kilometres, vehicle, customer), its change and deletion in the screen's order, and the
''' transfers a user may browse.
''' </summary>
Partial Public Class transferencia

    ''' <summary>insertar with the delivery-note data; the new code, or 0.</summary>
    Function insertar(ByVal codtransferencia As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long,
                      ByVal sucursalorigen As Integer, ByVal sucursaldestino As Integer, ByVal codigo_comprobante As Integer, ByVal numero_transferencia As String,
                      ByVal fecha_transferencia As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal totalcosto As String, ByVal detalles As DataTable,
                      ByVal codigo_ip As String, ByVal codigo_sucursal As Integer, ByVal codTipoCliente As Object, ByVal codVehiculo As Object, ByVal nroTimbrado As String,
                      ByVal motivoTraslado As String, ByVal fechaExpedicion As String, ByVal codCiudad As Object, ByVal codDepartamento As Object,
                      ByVal codCiudadLlegada As Object, ByVal codDepartamentoLlegada As Object, ByVal kilometros As String, ByVal serie As String,
                      ByVal inicioValidez As String, ByVal ipMaquina As String, ByVal establecimiento As String, ByVal puntoExpedicion As String) As Long
        Dim chofer As String = Val(sentFuncion.Validar_Tabla("CODCHOFER", "VEHICULOS", "CODVEHICULO", Val(codVehiculo & ""), codigo_empresa)).ToString
        Dim codigo As Long = insertar(codtransferencia, codigo_moneda, codigo_usuario, codigo_empresa, sucursalorigen, sucursaldestino, codigo_comprobante,
                                      numero_transferencia, fecha_transferencia, fecha_transferencia, cotizacion1, cotizacion2, totalcosto, detalles, codigo_ip,
                                      codigo_sucursal, "", If(chofer = "0", "", chofer), "", kilometros, "", "", Val(codVehiculo & "").ToString, "")
        If codigo <> 0 Then
            Remision(codigo, codTipoCliente, Nothing, nroTimbrado, motivoTraslado, fechaExpedicion, codCiudad, codDepartamento, codCiudadLlegada,
                     codDepartamentoLlegada, kilometros, serie, inicioValidez, establecimiento, puntoExpedicion)
            ' DETPC.ULTIMO keeps the voucher's sequence, the number after the branch and the point of issue, to which the screen adds one for the next.
            Tabla("UPDATE DETPC SET ULTIMO = @ULTIMO WHERE IP = @IP AND CODEMPRESA = @EMPRESA AND CODSUCURSAL = @SUCURSAL AND CODCOMPROBANTE = @COMPROBANTE", "@ULTIMO", Val(Mid(numero_transferencia, Len(establecimiento & puntoExpedicion) + 1)),
                  "@IP", codigo_ip, "@EMPRESA", codigo_empresa, "@SUCURSAL", codigo_sucursal, "@COMPROBANTE", codigo_comprobante)
        End If
        Return codigo
    End Function

    ''' <summary>Modificar with the delivery-note data; the vehicle, driver and freight stay as stored.</summary>
    Function Modificar(ByVal cod_transferencia As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long,
                       ByVal sucursalorigen As Integer, ByVal sucursaldestino As Integer, ByVal codigo_comprobante As Integer, ByVal numero_transferencia As String,
                       ByVal fecha_transferencia As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal totalcosto As String, ByVal detalles As DataTable,
                       ByVal codTipoCliente As Object, ByVal nroTimbrado As String, ByVal motivoTraslado As String, ByVal fechaExpedicion As String, ByVal codCiudad As Object,
                       ByVal codDepartamento As Object, ByVal codCiudadLlegada As Object, ByVal codDepartamentoLlegada As Object, ByVal kilometros As String,
                       ByVal codigo_sucursal As Integer, ByVal codCliente As Object) As Boolean
        Dim actual As DataTable = Tabla("SELECT ISNULL(CODCHOFER, 0) AS CODCHOFER, ISNULL(NROFACTFLETE, '') AS NROFACTFLETE, ISNULL(PRECIOFLETE, 0) AS PRECIOFLETE, " &
                                        "ISNULL(IVAFLETE, 0) AS IVAFLETE, ISNULL(CODVEHICULO, 0) AS CODVEHICULO, ISNULL(OBSERVACION, '') AS OBSERVACION " &
                                        "FROM TRANFERENCIA WHERE CODTRANSFERENCIA = @CODIGO", "@CODIGO", cod_transferencia)
        If actual.Rows.Count = 0 Then Return False
        Dim f As DataRow = actual.Rows(0)
        If Not Modificar(cod_transferencia, codigo_moneda, codigo_usuario, codigo_empresa, sucursalorigen, sucursaldestino, codigo_comprobante, numero_transferencia,
                         fecha_transferencia, cotizacion1, cotizacion2, totalcosto, detalles, If(CDec(f("CODCHOFER")) = 0, "", CStr(f("CODCHOFER"))), CStr(f("NROFACTFLETE")),
                         kilometros, CStr(f("PRECIOFLETE")), CStr(f("IVAFLETE")), CStr(f("CODVEHICULO")), CStr(f("OBSERVACION"))) Then Return False
        Remision(cod_transferencia, codTipoCliente, codCliente, nroTimbrado, motivoTraslado, fechaExpedicion, codCiudad, codDepartamento, codCiudadLlegada,
                 codDepartamentoLlegada, kilometros, Nothing, Nothing, Nothing, Nothing)
        Return True
    End Function

    ''' <summary>eliminar with the voucher's data as the screen hands it in: the stock goes back to the branch of origin.</summary>
    Function eliminar(ByVal cod_transferencia As Long, ByVal codigo_sucursal As Long, ByVal sucursaldestino As Long, ByVal detalles As DataTable,
                      ByVal numero As String, ByVal codComprobante As Object, ByVal codMoneda As Object, ByVal codEmpresa As Long, ByVal cotizacion1 As String,
                      ByVal cotizacion2 As String, ByVal fecha As String, ByVal total As String, ByVal codUsuario As Long) As Boolean
        Return eliminar(cod_transferencia, codigo_sucursal, sucursaldestino, detalles)
    End Function

    ''' <summary>The transfers of the company (Table.codtransferencia): an administrator (level 1) sees all, any other user those from or to his branch.</summary>
    Function DsRecorrerCodigo(ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal nivel As Long) As DataSet
        Dim ds As New DataSet
        ds.Tables.Add(Tabla("SELECT CODTRANSFERENCIA FROM TRANFERENCIA WHERE CODEMPRESA = @EMPRESA AND (@NIVEL = 1 OR CODSUCURSAL = @SUCURSAL OR SUCURSALDESTINO = @SUCURSAL) " &
                            "ORDER BY CODTRANSFERENCIA", "@EMPRESA", codigo_empresa, "@NIVEL", nivel, "@SUCURSAL", codigo_sucursal))
        Return ds
    End Function

    ''' <summary>Writes the delivery-note data of a transfer; Nothing leaves a column as it is.</summary>
    Private Sub Remision(ByVal codigo As Long, ByVal codTipoCliente As Object, ByVal codCliente As Object, ByVal nroTimbrado As String, ByVal motivo As String,
                         ByVal fechaExpedicion As String, ByVal codCiudad As Object, ByVal codDepartamento As Object, ByVal codCiudadLlegada As Object,
                         ByVal codDepartamentoLlegada As Object, ByVal kilometros As String, ByVal serie As String, ByVal inicioValidez As String,
                         ByVal establecimiento As String, ByVal puntoExpedicion As String)
        Dim valores As Object() = {"CODTIPOCLIENTE", Numero(codTipoCliente), "CODCLIENTE", Numero(codCliente), "NROTIMBRADO", nroTimbrado, "MOTTRASLADO", motivo,
                                   "FECHAEXPEDICION", fechaExpedicion, "CODCIUDAD", Numero(codCiudad), "CODDEPARTAMENTO", Numero(codDepartamento),
                                   "CODCIUDAD1", Numero(codCiudadLlegada), "CODDEPARTAMENTO1", Numero(codDepartamentoLlegada), "KILOMETRORECO", Numero(kilometros),
                                   "SERIE", serie, "INICIOVALIDEZ", inicioValidez, "ESTABLECIMIENTO", establecimiento, "PUNTOEXPEDICION", puntoExpedicion}
        Dim cn As SqlConnection = ser.Abrir()
        Try
            Dim cmdRemision As New SqlCommand("", cn)
            Dim campos As String = ""
            For i As Integer = 0 To valores.Length - 1 Step 2
                If valores(i + 1) Is Nothing Then Continue For
                campos &= If(campos = "", "", ", ") & CStr(valores(i)) & " = @P" & i
                cmdRemision.Parameters.AddWithValue("@P" & i, valores(i + 1))
            Next
            cmdRemision.CommandText = "UPDATE TRANFERENCIA SET " & campos & " WHERE CODTRANSFERENCIA = @CODIGO"
            cmdRemision.Parameters.AddWithValue("@CODIGO", codigo)
            cmdRemision.ExecuteNonQuery()
        Finally
            ser.Cerrar(cn)
        End Try
    End Sub

    ''' <summary>A code or amount of the screen (a Tag or a text) as the column takes it: an empty one is NULL.</summary>
    Private Shared Function Numero(ByVal valor As Object) As Object
        If valor Is Nothing Then Return Nothing
        Dim texto As String = CStr(valor & "").Trim
        If texto = "" OrElse Val(texto.Replace(",", ".")) = 0 Then Return DBNull.Value
        Return CDec(Val(texto.Replace(",", ".")))
    End Function

    Private Function Tabla(ByVal consulta As String, ByVal ParamArray parametros() As Object) As DataTable
        Dim cn As SqlConnection = ser.Abrir()
        Try
            Dim cmdTabla As New SqlCommand(consulta, cn)
            For i As Integer = 0 To parametros.Length - 2 Step 2
                cmdTabla.Parameters.AddWithValue(CStr(parametros(i)), parametros(i + 1))
            Next
            Dim dt As New DataTable("Table")
            Call New SqlDataAdapter(cmdTabla).Fill(dt)
            Return dt
        Finally
            ser.Cerrar(cn)
        End Try
    End Function

End Class
