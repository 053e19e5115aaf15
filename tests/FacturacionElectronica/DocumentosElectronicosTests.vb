Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports Stock
Imports Xunit

<CollectionDefinition("DocumentosElectronicos")>
Public Class DocumentosElectronicosCollection
    Implements ICollectionFixture(Of SqlServerFixture), ICollectionFixture(Of ServicioFacturacionFixture), ICollectionFixture(Of ServiciosFixture)
End Class

''' <summary>
''' The electronic documents from the program's screens, sent to the service's stand-in: a sale saved
''' through Ventas (Show Room) with the electronic voucher FE (its range of this machine, 001, with
''' the timbrado 16540032), sent by batch from formFacturacionElectronica as its example starts it,
''' and what follows: a rejection shown in Ver
''' Pendientes FE, its cancellation (Anular Venta), the voiding of a rejected one (Inutilizar Venta)
''' the credit note of Devolucion de Venta, the remission note of Remisión (REE) and Ventas' Correo, whose
''' mail reaches the mail server's stand-in. Customer 40's RUC has the right check digit, 41's not.
''' </summary>
<Collection("DocumentosElectronicos")>
Public Class DocumentosElectronicosTests

    Private ReadOnly servidor As SqlServerFixture
    Private ReadOnly correo As String

    Public Sub New(ByVal servidor As SqlServerFixture, ByVal servicio As ServicioFacturacionFixture, ByVal servicios As ServiciosFixture)
        Me.servidor = servidor
        correo = Path.Combine(servicios.Carpeta, "correo")
        Valor("UPDATE CONFIGURACIONDE SET URL = '" & servicio.Url & "' WHERE CODEMPRESA = 1")
        Valor("UPDATE CONFIGURACION_EMAIL SET PUERTO = " & servicios.PuertoCorreo)
        FacturacionElectronica.Configuracion.config = Nothing
        If CLng(Valor("SELECT COUNT(*) FROM PRODUCTOS WHERE CODPRODUCTO = 401")) > 0 Then Return
        For Each sql As String In {
            "INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, DECIMALES, PRIORIDAD) VALUES (1, 1, 'GS', 'GUARANIES', 0, 1), (2, 1, 'US', 'DOLARES', 2, 0)",
            "INSERT INTO COTIZACION (CODMONEDA, CODEMPRESA, FECHAMOVIMIENTO, FACTORVENTA, FACTORCOBRO) VALUES (1, 1, @HOY, 1, 1), (2, 1, @HOY, 1, 1)",
            "INSERT INTO IVA (CODIVA, CODEMPRESA, NUMIVA, DESIVA, PORCENTAJEIVA, COHEFICIENTE, PRIORIDAD) VALUES (15, 1, '10', 'IVA 10', 10, 1.1, 1)",
            "INSERT INTO DESCUENTOPRODUCTO (CODDESCUENTO, CODEMPRESA, NUMDESCUENTO, PORCENTAJEDESCUENTO) VALUES (15, 1, '0', 0)",
            "INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, CODEMPRESA, NUMTIPOCOMPRO, DESCOMPROBANTE, ELECTRONICO, VENTAS, REMISION) VALUES (40, 1, 'FE', 'FACTURA ELECTRONICA', 1, 1, 0), (41, 1, 'NCE', 'NOTA DE CREDITO ELECTRONICA', 1, 0, 0), (42, 1, 'REE', 'NOTA DE REMISION ELECTRONICA', 1, 0, 1), (43, 1, 'CON', 'CONTADO', 0, 1, 0)",
            "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMVENTA, FECHAVENTA, CODCLIENTE) VALUES (1, 1, 1, 43, '0010020000001', @HOY, 40)",
            "INSERT INTO DETPC (IP, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO, NROTIMBRADO, SERIE, IMPRESORA) VALUES ('001', 1, 1, 40, 1, 9999999, 41, '16540032', '', ''), ('001', 1, 1, 41, 1, 9999999, 7, '16540032', '', ''), ('001', 1, 1, 42, 1, 9999999, 3, '16540032', '', '')",
            "INSERT INTO CHOFERES (CODCHOFER, CODEMPRESA, NUMCHOFER, DESCHOFER) VALUES (40, 1, '40', 'LUIS')",
            "INSERT INTO VEHICULOS (CODVEHICULO, CODEMPRESA, NUMVEHICULO, DESVEHICULO, CODCHOFER) VALUES (40, 1, '40', 'CAMION', 40)",
            "INSERT INTO RESPONSABLECOSTO (CODRESPONSABLECOSTO, CODEMPRESA, NUMRESPONSABLECOSTO, DESRESPONSABLECOSTO) VALUES (1, 1, '1', 'EMISOR')",
            "INSERT INTO RESPONSABLEREMISION (CODRESPONSABLEREMISION, CODEMPRESA, NUMRESPONSABLEREMISION, DESRESPONSABLEREMISION) VALUES (1, 1, '1', 'EMISOR')",
            "INSERT INTO CONDICIONNEGOCIACION (CODCONDICIONNEGOCIACION, CODEMPRESA, NUMCONDICIONNEGOCIACION, DESCONDICIONNEGOCIACION) VALUES (1, 1, 'DAP', 'ENTREGADO EN LUGAR')",
            "INSERT INTO SUCURSAL_COB (CODSUCURSALCOB, CODEMPRESA, NUMSUCURSALCOB, DESSUCURSALCOB, CODSUCURSAL, ESTABLECIMIENTO, PUNTO_EXPEDICION) VALUES (40, 1, '1', 'CAJA 1', 1, '001', '001')",
            "INSERT INTO CONDICIONPAGO (CODCONDICION, CODEMPRESA, NUMCONDICION, DESCONDICION, PLAZO, MODALIDADPAGO) VALUES (1, 1, '1', 'CONTADO', 0, 0)",
            "INSERT INTO TIPOLISTA (CODLISTA, CODEMPRESA, NUMLISTA, DESLISTA, CODMONEDA) VALUES (0, 1, '0', 'LISTA', 1)",
            "INSERT INTO TIPOFORMACOBRO (CODFORCOBRO, CODEMPRESA, NUMFORCOBRO, DESFORCOBRO) VALUES (15, 1, 'NC', 'NOTA DE CREDITO')",
            "INSERT INTO PROVEEDOR (CODPROVEEDOR, CODEMPRESA, NUMPROVEEDOR, APELLIDO, NOMBRE, RUC) VALUES (15, 1, '15', 'TRANSPORTES', 'SA', '80000015-1')",
            "INSERT INTO VENDEDOR (CODVENDEDOR, CODEMPRESA, NUMVENDEDOR, DESVENDEDOR) VALUES (15, 1, '15', 'ANA')",
            "INSERT INTO COBRADOR (CODCOBRADOR, CODEMPRESA, NUMCOBRADOR, DESCOBRADOR) VALUES (15, 1, '15', 'LUIS')",
            "INSERT INTO TIPOCLIENTE (CODTIPOCLIENTE, CODEMPRESA, NUMTIPOCLIENTE, DESTIPOCLIENTE) VALUES (15, 1, 'CONS', 'CONSUMIDOR')",
            "INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE, RUC, EMAIL, CODTIPOCLIENTE, CODVENDEDOR, CODCOBRADOR, DIASVENCIMIENTO, LIMCREDITO) " &
                "VALUES (40, 1, '40', 'GOMEZ', 'ANA', '80000519-8', 'ana@correo.example', 15, 15, 15, 30, 0), (41, 1, '41', 'GOMEZ', 'ANA', '80000519-7', 'ana@correo.example', 15, 15, 15, 30, 0)",
            "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, PRODUCTOACTIVO, DESPRODUCTO, CODMONEDA, CODIVA, CODDESCUENTO, ULTIMOCOSTO, COSTOPP, PORCENCOMI) " &
                "VALUES (401, 1, '401', 1, 'YERBA', 1, 15, 15, 500, 500, 0), (402, 1, '402', 1, 'AZUCAR', 1, 15, 15, 500, 500, 0)",
            "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD) VALUES (401, 1, 100), (402, 1, 100)",
            "INSERT INTO MOTIVOEMISION (CODMOTIVOEMISION, NUMMOTIVOEMISION, DESMOTIVOEMISION, CODTIPOMOTIVO, CODEMPRESA) VALUES (40, 1, 'ERROR EN LA VENTA', 0, 1)"}
            Valor(sql)
        Next
    End Sub

    Friend Function Valor(ByVal sql As String) As Object
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Dim cmd As New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@HOY", Today)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>Types the text into the box and leaves it: its Validated handlers run.</summary>
    Friend Shared Sub Escribir(ByVal caja As Control, ByVal texto As String)
        caja.Text = texto
        GetType(Control).GetMethod("OnValidated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(caja, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>The control of that name on a screen of 080, whose controls are Friend there.</summary>
    Friend Shared Function Miembro(Of T)(ByVal pantalla As Object, ByVal nombre As String) As T
        Return CType(pantalla.GetType().GetProperty(nombre, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(pantalla), T)
    End Function

    ''' <summary>Waits, the screens' events running and their message boxes answered, until hecho holds (at most 30 s).</summary>
    Friend Shared Sub Esperar(ByVal hecho As Func(Of Boolean))
        Dim limite = Now.AddSeconds(30)
        Using reloj As New Timer With {.Interval = 150}
            AddHandler reloj.Tick, Sub()
                                       For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance) IsNot Nothing).ToArray()
                                           f.DialogResult = DialogResult.Yes
                                       Next
                                   End Sub
            reloj.Start()
            While Not hecho() AndAlso Now < limite
                Application.DoEvents()
                Threading.Thread.Sleep(100)
            End While
        End Using
    End Sub

    ''' <summary>
    ''' Runs accion; each modal form it shows but pantalla is answered once, when it is the topmost (a form
    ''' under a message box closes only after it): a message box Yes (No when its text holds no), another
    ''' form goes to enDialogo and is closed. Returns their texts.
    ''' </summary>
    Friend Shared Function Respondiendo(ByVal accion As Action, Optional ByVal pantalla As Form = Nothing, Optional ByVal enDialogo As Action(Of Form) = Nothing,
                                         Optional ByVal no As String = Nothing) As List(Of String)
        Dim textos As New List(Of String), vistos As New HashSet(Of Form) From {pantalla}
        Using reloj As New Timer With {.Interval = 150}
            AddHandler reloj.Tick,
                Sub()
                    For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).Reverse().Take(1).Where(Function(x) Not vistos.Contains(x)).ToArray()
                        vistos.Add(f)
                        Dim texto = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        textos.Add(If(texto Is Nothing, f.Text, CStr(texto.GetValue(f))))
                        If TypeOf f Is CobroCliente Then
                            CType(f, CobroCliente).cmdGrabar.PerformClick()
                        ElseIf texto Is Nothing AndAlso enDialogo IsNot Nothing Then
                            enDialogo(f)
                            f.Close()
                        Else
                            f.DialogResult = If(no IsNot Nothing AndAlso textos.Last.Contains(no), DialogResult.No, DialogResult.Yes)
                        End If
                    Next
                End Sub
            reloj.Start()
            accion()
            For i = 1 To 10 : Application.DoEvents() : Threading.Thread.Sleep(30) : Next
        End Using
        Return textos
    End Function

    ''' <summary>
    ''' Movimientos > Ventas > Show Room: a cash sale with the voucher FE to the customer of 2 YERBA at
    ''' 1.000 and 1 AZUCAR at 5.000; its code.
    ''' </summary>
    Friend Function Vender(ByVal cliente As String) As Long
        Sesion.Abrir()
        Sesion.Pulsar("ShowRoomToolStripMenuItem",
                      Sub(f) Respondiendo(Sub()
                                              Dim v = CType(f, Ventas)
                                              v.cmdNuevo.PerformClick()
                                              Escribir(v.TextBox2, cliente)
                                              Escribir(v.TextBox3, "FE")
                                              v.RadioButton1.Checked = True
                                              For Each linea In {({"401", "2", "1000"}), ({"402", "1", "5000"})}
                                                  Escribir(v.TextBox9, linea(0))
                                                  v.TxtMoneda3.Text = linea(1)
                                                  Escribir(v.TxtMoneda4, linea(2))
                                                  v.txtFocus.Text = "linea"
                                                  GetType(Control).GetMethod("OnGotFocus", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(v.txtFocus, {EventArgs.Empty})
                                              Next
                                              v.cmdGrabar.PerformClick()
                                          End Sub, f))
        Principal.MDI.Dispose()
        Return CLng(Valor("SELECT MAX(CODVENTA) FROM VENTAS"))
    End Function

    ''' <summary>
    ''' The example's start, on the session that the login left: the window's Factura > Procesar por
    ''' Lote sends today's unsent invoices, and waits for the authority's answer to the sale.
    ''' </summary>
    Friend Sub EnviarPorLote(ByVal codVenta As Long)
        Dim ventana = FacturacionElectronica.Ejemplo.Ventana()
        Respondiendo(Sub() ventana.Show())
        Respondiendo(Sub() Miembro(Of ToolStripItem)(ventana, "ToolStripMenuItem3").PerformClick(), ventana,
                     Sub(f)
                         Miembro(Of DateTimePicker)(f, "dtpDesde").Value = Today
                         Miembro(Of DateTimePicker)(f, "dtpHasta").Value = Today
                         Miembro(Of Button)(f, "cmdBuscar").PerformClick()
                         Miembro(Of Button)(f, "cmdProcesar").PerformClick()
                         Esperar(Function() CStr(Valor("SELECT ISNULL(MAX(ESTADOSET), '') FROM VENTASDE WHERE CODVENTA = " & codVenta)).StartsWith("Aprobado") OrElse
                                            CStr(Valor("SELECT ISNULL(MAX(ESTADOSET), '') FROM VENTASDE WHERE CODVENTA = " & codVenta)).StartsWith("Rechazado"))
                     End Sub)
        Respondiendo(Sub() ventana.Dispose())
    End Sub

    ''' <summary>Procesos > Ver Pendientes FE: its rows as number and the authority's answer.</summary>
    Private Function Pendientes() As List(Of String)
        Dim filas As New List(Of String)
        Sesion.Abrir()
        Sesion.Pulsar("VerPendientesFEToolStripMenuItem",
                      Sub(f) filas.AddRange(CType(f, frmPendientesDeEnvios).dgResultados.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).
                                            Select(Function(r) String.Join("|", {"NUMERO", "DESCRIPCION_RESULTADO"}.Select(Function(c) Convert.ToString(CType(r.DataBoundItem, DataRowView)(c)))))))
        Principal.MDI.Dispose()
        Return filas
    End Function

    Friend Function Numero(ByVal codVenta As Long) As String
        Return CStr(Valor("SELECT RTRIM(NUMVENTA) FROM VENTAS WHERE CODVENTA = " & codVenta))
    End Function

    ''' <summary>
    ''' The sale saved through Ventas, sent from the example's window, is approved: its CDC (its
    ''' number in it) and the signed XML with the range's timbrado, both lines and the total stored; a sale of a voucher type that is not electronic is not sent.
    ''' </summary>
    <Fact>
    Public Sub LaVentaElectronica_EnviadaDesdeLaVentana_QuedaAprobada()
        Using New Cultura("es-PY")
            Dim codVenta = Vender("40")
            EnviarPorLote(codVenta)
            Assert.Equal("Aprobado", CStr(Valor("SELECT ESTADOSET FROM VENTASDE WHERE CODVENTA = " & codVenta)))
            Dim cdc = CStr(Valor("SELECT CDC FROM VENTASDE WHERE CODVENTA = " & codVenta))
            Assert.Equal(Numero(codVenta), cdc.Substring(11, 13))
            Dim xml As New Xml.XmlDocument
            xml.LoadXml(CStr(Valor("SELECT XML_FIRMADO FROM VENTASDE WHERE CODVENTA = " & codVenta)))
            Assert.NotNull(xml.SelectSingleNode("/rDE/*[local-name()='Signature']"))
            Dim factura = xml.SelectSingleNode("/rDE/DE/documento/factura")
            Assert.Equal("16540032", factura.SelectSingleNode("datosTimbrado/numeroTimbrado").InnerText)
            Assert.Equal({"YERBA", "AZUCAR"}, factura.SelectNodes("itemsOperacion/items/descripcionItem").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText))
            Assert.Equal(7000D, CDec(factura.SelectSingleNode("camposTotales/totalPagar").InnerText))
            Assert.Equal(0L, CLng(Valor("SELECT COUNT(*) FROM VENTASDE WHERE CODVENTA = 1"))) ' today's cash sale, of a voucher type that is not electronic, is not sent

        End Using
    End Sub

    ''' <summary>A sale to the customer whose RUC has a wrong check digit is rejected, and Ver Pendientes FE shows it with the reason.</summary>
    <Fact>
    Public Sub LaVentaConElDigitoVerificadorErrado_QuedaRechazada_YVerPendientesMuestraElMotivo()
        Using New Cultura("es-PY")
            Dim codVenta = Vender("41")
            EnviarPorLote(codVenta)
            Assert.Equal("Rechazado", CStr(Valor("SELECT ESTADOSET FROM VENTASDE WHERE CODVENTA = " & codVenta)))
            Dim fila = Pendientes().Single(Function(p) p.StartsWith(Numero(codVenta) & "|"))
            Assert.Contains("dígito verificador del RUC del receptor 80000519-7", fila)
        End Using
    End Sub

    ''' <summary>Procesos > Inutilizar Venta on a rejected sale voids its number at the service and the sale, which leaves Ver Pendientes FE.</summary>
    <Fact>
    Public Sub LaVentaRechazadaInutilizada_SaleDeVerPendientes()
        Using New Cultura("es-PY")
            Dim codVenta = Vender("41")
            EnviarPorLote(codVenta)
            Assert.Contains(Pendientes(), Function(p) p.StartsWith(Numero(codVenta) & "|"))
            Sesion.Abrir()
            Dim a = CType(Sesion.Pulsar("AnularFacturaToolStripMenuItem"), AnularVenta)
            Escribir(a.TextBox3, "FE")
            Escribir(a.TextBox4, Numero(codVenta))
            Escribir(a.TextBox2, "1")
            Respondiendo(Sub()
                             a.cmdAnular.PerformClick()
                             Esperar(Function() CInt(Valor("SELECT ISNULL(ESTADO, 0) FROM VENTAS WHERE CODVENTA = " & codVenta)) = 1)
                         End Sub)
            Principal.MDI.Dispose()
            Assert.Equal("Aprobado", CStr(Valor("SELECT ESTADOSET FROM INUTILIZACIONCOMPROBANTE WHERE INICIORANGO = '" & Numero(codVenta).Substring(6) & "'")))
            Assert.DoesNotContain(Pendientes(), Function(p) p.StartsWith(Numero(codVenta) & "|"))
        End Using
    End Sub

    ''' <summary>Procesos > Anular Venta on an approved sale cancels it at the service and voids it.</summary>
    <Fact>
    Public Sub AnularVenta_CancelaLaVentaAprobadaEnElServicio_YLaAnula()
        Using New Cultura("es-PY")
            Dim codVenta = Vender("40")
            EnviarPorLote(codVenta)
            Sesion.Abrir()
            Dim a = CType(Sesion.Pulsar("ToolStripMenuItem13"), AnularVenta)
            Escribir(a.TextBox3, "FE")
            Escribir(a.TextBox4, Numero(codVenta))
            Escribir(a.TextBox2, "1")
            Respondiendo(Sub()
                             a.cmdAnular.PerformClick()
                             Esperar(Function() CInt(Valor("SELECT ISNULL(ESTADO, 0) FROM VENTAS WHERE CODVENTA = " & codVenta)) = 1)
                         End Sub)
            Principal.MDI.Dispose()
            Assert.Equal("Aprobado", CStr(Valor("SELECT ESTADOSET_ANULADO FROM VENTASDE WHERE CODVENTA = " & codVenta)))
            Assert.Equal(1, CInt(Valor("SELECT ESTADO FROM VENTAS WHERE CODVENTA = " & codVenta)))
        End Using
    End Sub

    ''' <summary>
    ''' Movimientos > Devolucion de Venta with the electronic credit note NCE, on one product of an
    ''' approved sale: the note is sent as it is saved and approved, referring to the sale's CDC.
    ''' </summary>
    <Fact>
    Public Sub LaNotaDeCreditoElectronica_DeDevolucionDeVenta_QuedaAprobada()
        Using New Cultura("es-PY")
            Dim codVenta = Vender("40")
            EnviarPorLote(codVenta)
            Sesion.Abrir()
            Sesion.Pulsar("DevolucionDeVentaToolStripMenuItem",
                          Sub(f) Respondiendo(Sub()
                                                  Dim d = CType(f, DevolucionFE)
                                                  Escribir(d.TextBox3, "NCE")
                                                  Escribir(d.txtSucursalCob, "1")
                                                  Escribir(d.TextBox2, "40")
                                                  Escribir(d.TextBox7, Numero(codVenta))
                                                  Escribir(d.TextBox9, "401")
                                                  Escribir(d.TxtMoneda3, "1")
                                                  d.txtFocus.Text = "linea"
                                                  GetType(Control).GetMethod("OnGotFocus", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(d.txtFocus, {EventArgs.Empty})
                                                  d.cmdGrabar.PerformClick()
                                                  Esperar(Function() CInt(Valor("SELECT COUNT(*) FROM DEVOLUCIONDE DE INNER JOIN DEVOLUCION D ON D.CODDEVOLUCION = DE.CODDEVOLUCION WHERE D.CODVENTA = " & codVenta)) > 0)
                                              End Sub, f, no:="todo el detalle"))
            Principal.MDI.Dispose()
            Assert.Equal("Aprobado", CStr(Valor("SELECT DE.ESTADOSET FROM DEVOLUCIONDE DE INNER JOIN DEVOLUCION D ON D.CODDEVOLUCION = DE.CODDEVOLUCION WHERE D.CODVENTA = " & codVenta)))
            Dim xml As New Xml.XmlDocument
            xml.LoadXml(CStr(Valor("SELECT DE.XML_FIRMADO FROM DEVOLUCIONDE DE INNER JOIN DEVOLUCION D ON D.CODDEVOLUCION = DE.CODDEVOLUCION WHERE D.CODVENTA = " & codVenta)))
            Assert.Equal(CStr(Valor("SELECT CDC FROM VENTASDE WHERE CODVENTA = " & codVenta)),
                         xml.SelectSingleNode("//documentosAsociados/electronicos/cdcDocumentoReferenciado").InnerText)
        End Using
    End Sub

    ''' <summary>Devolucion de Venta dated after the validity of the NCE stamp warns that the stamp has expired.</summary>
    <Fact>
    Public Sub LaDevolucion_ConElTimbradoVencido_Avisa()
        Valor("UPDATE DETPC SET VALIDEZ = DATEADD(DAY, -1, @HOY) WHERE CODCOMPROBANTE = 41")
        Try
            Using New Cultura("es-PY")
                Dim textos As List(Of String) = Nothing
                Sesion.Abrir()
                Sesion.Pulsar("DevolucionDeVentaToolStripMenuItem",
                              Sub(f) textos = Respondiendo(Sub()
                                                               Dim d = CType(f, DevolucionFE)
                                                               Escribir(d.TextBox3, "NCE")
                                                               Escribir(d.txtSucursalCob, "1")
                                                               Escribir(d.Fecha1, Today.ToShortDateString)
                                                           End Sub, f))
                Principal.MDI.Dispose()
                Assert.Contains(textos, Function(t) t.Contains("Timbrado ha pasado su fecha de validez"))
            End Using
        Finally
            Valor("UPDATE DETPC SET VALIDEZ = NULL WHERE CODCOMPROBANTE = 41")
        End Try
    End Sub

    ''' <summary>
    ''' Ventas' Correo on the approved sale, brought back with Último: the invoice (its PDF and signed
    ''' XML) is mailed to the customer through the mail settings that the start loads, with no box.
    ''' </summary>
    <Fact>
    Public Sub Correo_EnviaLaVentaAprobadaAlCliente()
        Using New Cultura("es-PY")
            Dim codVenta = Vender("40")
            EnviarPorLote(codVenta)
            Dim cdc = CStr(Valor("SELECT CDC FROM VENTASDE WHERE CODVENTA = " & codVenta))
            Dim mostrada = "", avisos As List(Of String) = Nothing
            Sesion.Abrir()
            GetType(Principal).GetMethod("CargarConfiguracionFacturacionElectronica", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing)
            Sesion.Pulsar("ShowRoomToolStripMenuItem",
                          Sub(f) avisos = Respondiendo(Sub()
                                                  Dim v = CType(f, Ventas)
                                                  v.cmdUltimo.PerformClick()
                                                  mostrada = v.TextBox4.Text
                                                  v.cmdenviarmail.PerformClick()
                                                  Esperar(Function() Mensaje(cdc) IsNot Nothing)
                                              End Sub, f))
            Principal.MDI.Dispose()
            Assert.Equal(Numero(codVenta), mostrada)
            Assert.Empty(avisos) ' no error box of the mail's task
            Assert.Contains("To: ana@correo.example", Mensaje(cdc))
            Assert.Contains("filename=XML_" & cdc & ".xml", Mensaje(cdc))
        End Using
    End Sub

    ''' <summary>The message of the mail server's stand-in that names the CDC, or Nothing.</summary>
    Private Function Mensaje(ByVal cdc As String) As String
        If Not Directory.Exists(correo) Then Return Nothing
        Return Directory.GetFiles(correo).Select(Function(m) File.ReadAllText(m)).FirstOrDefault(Function(m) m.Contains(cdc))
    End Function

    ''' <summary>
    ''' Movimientos > Remisión of the approved sale with the electronic remission note REE (its
    ''' panel's responsibles, terms and reason typed in): the note is sent as it is saved and approved.
    ''' </summary>
    <Fact>
    Public Sub LaNotaDeRemisionElectronica_DeRemision_QuedaAprobada()
        Using New Cultura("es-PY")
            Dim codVenta = Vender("40")
            EnviarPorLote(codVenta)
            Dim estado = "SELECT MAX(DE.ESTADOSET) FROM REMISIONDE DE INNER JOIN REMISION R ON R.CODREMISION = DE.CODREMISION WHERE R.CODVENTA = " & codVenta
            Remitir(codVenta, Function() Not IsDBNull(Valor(estado)))
            Assert.Equal("Aprobado", CStr(Valor(estado)))
        End Using
    End Sub

    ''' <summary>Movimientos > Remisión of the sale with the note REE (its panel typed in), saved; waits until hecho holds.</summary>
    Friend Sub Remitir(ByVal codVenta As Long, ByVal hecho As Func(Of Boolean))
        Sesion.Abrir()
        Sesion.Pulsar("RemisiónToolStripMenuItem",
                      Sub(f) Respondiendo(Sub()
                                              Dim r = CType(f, EntregaMercaderiaRemisionCOPIA2)
                                              Escribir(r.TextBox3, "FE")
                                              Escribir(r.TextBox4, Numero(codVenta))
                                              Escribir(r.TextBox32, "40")
                                              Escribir(r.TextBox37, "1")
                                              r.CheckBox1.Checked = True
                                              For Each dato In {(r.TxtResponsablecosto, "1"), (r.TxtResponsableremision, "1"), (r.TxtCondicionnegociacion, "DAP"), (r.TxtMotivoemision, "1")}
                                                  Escribir(dato.Item1, dato.Item2)
                                              Next
                                              r.cmdGrabar.PerformClick()
                                              Esperar(hecho)
                                          End Sub, f,
                                          Sub(d)
                                              If TypeOf d Is ConfirmarEntrega Then CType(d, ConfirmarEntrega).TextBox2.Text = Numero(codVenta)
                                          End Sub))
        Principal.MDI.Dispose()
    End Sub

End Class
