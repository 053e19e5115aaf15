Imports Stock
Imports Xunit

<CollectionDefinition("ProcesosFacturacionElectronica")>
Public Class ProcesosFacturacionElectronicaCollection
    Implements ICollectionFixture(Of SqlServerFixture), ICollectionFixture(Of ServicioFacturacionFixture), ICollectionFixture(Of ServiciosFixture)
End Class

''' <summary>
''' The processes of formFacturacionElectronica, as its example starts it, on the documents of DocumentosElectronicosTests'
''' screens (its data and helpers): Procesar Remisiones Por Lote, Consultar por CDC and the automatic pass.
''' </summary>
<Collection("ProcesosFacturacionElectronica")>
Public Class ProcesosFacturacionElectronicaTests

    Private ReadOnly documentos As DocumentosElectronicosTests
    Private ReadOnly servicio As ServicioFacturacionFixture

    Public Sub New(ByVal servidor As SqlServerFixture, ByVal servicio As ServicioFacturacionFixture, ByVal servicios As ServiciosFixture)
        documentos = New DocumentosElectronicosTests(servidor, servicio, servicios)
        Me.servicio = servicio
    End Sub

    ''' <summary>The service's address in CONFIGURACIONDE, read again by the next document.</summary>
    Private Sub ServicioEn(ByVal url As String)
        documentos.Valor("UPDATE CONFIGURACIONDE SET URL = '" & url & "' WHERE CODEMPRESA = 1")
        FacturacionElectronica.Configuracion.config = Nothing
    End Sub

    ''' <summary>The example's window shown; accion runs on it, and it is closed.</summary>
    Private Sub EnLaVentana(ByVal accion As Action(Of FacturacionElectronica.formFacturacionElectronica))
        Dim ventana = FacturacionElectronica.Ejemplo.Ventana()
        DocumentosElectronicosTests.Respondiendo(Sub() ventana.Show())
        Try
            accion(ventana)
        Finally
            DocumentosElectronicosTests.Respondiendo(Sub() ventana.Dispose())
        End Try
    End Sub

    ''' <summary>
    ''' A remission note saved through Remisión while the service was down is not sent; Procesos >
    ''' Procesar Remisiones Por Lote finds it among today's notes and sends it, and it is approved.
    ''' </summary>
    <Fact>
    Public Sub LaNotaDeRemisionGuardadaSinServicio_ProcesarRemisionesPorLote_LaEnviaAprobada()
        Using New Cultura("es-PY")
            Dim codVenta = documentos.Vender("40")
            documentos.EnviarPorLote(codVenta)
            Dim remision = "SELECT MAX(CODREMISION) FROM REMISION WHERE CODVENTA = " & codVenta
            ServicioEn("http://127.0.0.1:" & SqlServerFixture.PuertoLibre() & "/")
            documentos.Remitir(codVenta, Function() Not IsDBNull(documentos.Valor(remision)))
            ServicioEn(servicio.Url)
            Dim estado = "SELECT ISNULL(MAX(ESTADOSET), '') FROM REMISIONDE WHERE CODREMISION = " & CLng(documentos.Valor(remision))
            Assert.Equal("", CStr(documentos.Valor(estado)))
            EnLaVentana(Sub(v) DocumentosElectronicosTests.Respondiendo(
                            Sub() DocumentosElectronicosTests.Miembro(Of ToolStripItem)(v, "ProcesarNotaDeCreditoPorLoteToolStripMenuItem2").PerformClick(), v,
                            Sub(f)
                                DocumentosElectronicosTests.Miembro(Of DateTimePicker)(f, "dtpDesde").Value = Today
                                DocumentosElectronicosTests.Miembro(Of DateTimePicker)(f, "dtpHasta").Value = Today
                                DocumentosElectronicosTests.Miembro(Of Button)(f, "cmdBuscar").PerformClick()
                                DocumentosElectronicosTests.Miembro(Of Button)(f, "cmdProcesar").PerformClick()
                                DocumentosElectronicosTests.Esperar(Function() CStr(documentos.Valor(estado)) <> "" AndAlso CStr(documentos.Valor(estado)) <> "Recibido")
                            End Sub))
            Assert.Equal("Aprobado", CStr(documentos.Valor(estado)))
        End Using
    End Sub

    ''' <summary>
    ''' Procesos > Consultar por CDC: the approved sale's CDC answers its state and number; a CDC the
    ''' authority does not know gets the window's message. The automatic pass writes the state of a
    ''' sale still waiting for its batch's answer.
    ''' </summary>
    <Fact>
    Public Sub ConsultarPorCDC_YElPasoAutomatico_DanElEstadoDeLaVentaAprobada()
        Using New Cultura("es-PY")
            Dim codVenta = documentos.Vender("40")
            documentos.EnviarPorLote(codVenta)
            Dim cdc = CStr(documentos.Valor("SELECT CDC FROM VENTASDE WHERE CODVENTA = " & codVenta))
            Dim desconocido = "9" & cdc.Substring(1)
            Dim respuestas As New List(Of String)
            documentos.Valor("UPDATE VENTASDE SET ESTADOSET = 'Recibido', MENSAJESET = '', PROTOCOLO = NULL WHERE CODVENTA = " & codVenta) ' as a batch leaves it before its answer
            EnLaVentana(Sub(v)
                            DocumentosElectronicosTests.Respondiendo(
                                Sub() DocumentosElectronicosTests.Miembro(Of ToolStripItem)(v, "ConsultarPorCDCToolStripMenuItem").PerformClick(), v,
                                Sub(f)
                                    For Each codigo In {cdc, desconocido}
                                        Dim respuesta = DocumentosElectronicosTests.Miembro(Of TextBox)(f, "txtRespuesta")
                                        respuesta.Text = ""
                                        DocumentosElectronicosTests.Miembro(Of TextBox)(f, "txtCDC").Text = codigo
                                        DocumentosElectronicosTests.Miembro(Of Button)(f, "cmdConsultar").PerformClick()
                                        DocumentosElectronicosTests.Esperar(Function() respuesta.Text <> "")
                                        respuestas.Add(respuesta.Text)
                                    Next
                                End Sub)
                            Dim pasada = v.EnvioAUTCOMPROBANTES()
                            DocumentosElectronicosTests.Esperar(Function() pasada.IsCompleted)
                        End Sub)
            Assert.Contains("Estado: VERIFICADO", respuestas(0))
            Assert.Contains("Documento: " & documentos.Numero(codVenta).Insert(6, "-").Insert(3, "-"), respuestas(0))
            Assert.Equal("La SET no respondió por el CDC " & desconocido, respuestas(1))
            Assert.Equal("Aprobado", CStr(documentos.Valor("SELECT ESTADOSET FROM VENTASDE WHERE CODVENTA = " & codVenta)))
            Assert.NotEqual("", CStr(documentos.Valor("SELECT ISNULL(PROTOCOLO, '') FROM VENTASDE WHERE CODVENTA = " & codVenta)))
        End Using
    End Sub

End Class
