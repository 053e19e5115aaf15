Imports System.Data.SqlClient
Imports Stock
Imports Xunit

<CollectionDefinition("CierreSinMensaje")>
Public Class CierreSinMensajeCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' Screens that the menus open close with their X as Windows closes them, validating at most the box with the focus
''' (under Mono a closing form validates every box): no lookup's message, no exception, and the main window goes on.
''' The company has its currency with today's rate (which the screens' amounts need to open), no rate on the year's last day.
''' </summary>
<Collection("CierreSinMensaje")>
Public Class CierreSinMensajeTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
        Ejecutar("IF NOT EXISTS (SELECT 1 FROM MONEDA) BEGIN INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, DECIMALES, PRIORIDAD) VALUES (1, 1, 'GS', 'GUARANIES', 0, 1); " &
                 "INSERT INTO COTIZACION (CODMONEDA, CODEMPRESA, FECHAMOVIMIENTO, FACTORVENTA, FACTORCOBRO) VALUES (1, 1, CONVERT(DATETIME, CONVERT(VARCHAR(10), GETDATE(), 103), 103), 1, 1) END")
    End Sub

    Private Sub Ejecutar(ByVal sql As String)
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Call New SqlCommand(sql, cnn).ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Opens the screen of the main window's item (a dialog or a window of the main one), closes it as its X does and tells
    ''' what the close showed, one per line, empty when nothing: the exception that it threw, whether the screen stayed open,
    ''' the main window's message and the message boxes.
    ''' </summary>
    Private Shared Function Cerrada(ByVal item As String) As String
        Dim lo As New List(Of String), antes As Integer, modal As Boolean
        Dim cerrar = Sub(f As Form)
                         Principal.MDI.WinPopup1.WinPopupMensaje = ""
                         antes = Sesion.Mensajes.Count
                         Try
                             f.Close()
                             If f.Visible Then lo.Add("abierta")
                         Catch ex As Exception
                             lo.Add(ex.GetType().Name & ": " & ex.Message)
                             If f.Modal Then f.DialogResult = DialogResult.Cancel
                         End Try
                         lo.Add(Principal.MDI.WinPopup1.WinPopupMensaje)
                     End Sub
        Sesion.Abrir()
        Dim pantalla = Sesion.Pulsar(item, Sub(f)
                                               modal = True
                                               cerrar(f)
                                           End Sub)
        If Not modal Then Sesion.Cerrar(Sub() cerrar(pantalla))
        lo.AddRange(Sesion.Mensajes.Skip(antes))
        If Not Principal.MDI.Visible Then lo.Add("sin ventana principal")
        Principal.MDI.Dispose()
        Return String.Join(vbLf, lo.Where(Function(t) t <> ""))
    End Function

    ''' <summary>
    ''' Movimientos > Remisión, with a row in each table of its remission panel's boxes (the reason of issue, whose number
    ''' is numeric, the cost's and the remission's responsible and the condition of negotiation), closes right after opening.
    ''' </summary>
    <Fact>
    Public Sub Remision_ConFilasEnLasTablasDelPanel_SeCierraSinMensaje()
        Ejecutar("INSERT INTO MOTIVOEMISION (CODMOTIVOEMISION, NUMMOTIVOEMISION, DESMOTIVOEMISION, CODTIPOMOTIVO, CODEMPRESA) VALUES (1, 1, 'DEVOLUCION', 1, 1); " &
                 "INSERT INTO RESPONSABLECOSTO VALUES (1, 1, '1', 'EMISOR'); INSERT INTO RESPONSABLEREMISION VALUES (1, 1, '1', 'EMISOR'); " &
                 "INSERT INTO CONDICIONNEGOCIACION VALUES (1, 1, '1', 'CONTADO')")
        Using New Cultura("es-PY")
            Assert.Equal("", Cerrada("RemisiónToolStripMenuItem"))
        End Using
    End Sub

    ''' <summary>
    ''' Devolución de Venta, the quotes of Cocina (PresupuestoLordalix), the purchases' summary by supplier (with no branch
    ''' given) and the purchases' statistics by supplier (whose year's last day has no rate) close right after opening.
    ''' </summary>
    <Theory>
    <InlineData("DevolucionDeVentaToolStripMenuItem")>
    <InlineData("CocinaToolStripMenuItem")>
    <InlineData("AProveedorToolStripMenuItem")>
    <InlineData("ToolStripMenuItem14")>
    Public Sub Pantalla_SeCierraSinMensaje(ByVal item As String)
        Using New Cultura("es-PY")
            Assert.Equal("", Cerrada(item))
        End Using
    End Sub

End Class
