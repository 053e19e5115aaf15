' Lists comprobantes pending to be sent and resends one invoice or credit note to an
' electronic-billing API. On load, the form asks the pendenvio object for a DataTable and hands it
' to mostrarDataGrid, and any error is shown in a message box. ReenviarComprobante reads the API
' URL from VENTASCONFIG and looks up the internal code for the given document number. It then
' posts that code through an FE_PR.Client and, once the call returns, shows a status message on
' the UI thread.
Imports System.IO
Imports System.Net.Http
Imports br = BD.BaseDatos
Imports fn = Funcion.FuncionGeneral
Imports WinPopup
Imports System.IO.MemoryStream
Imports Funcion.FuncionGeneral
Namespace Stock
Partial Public Class PendientesEnvio

    Dim objProducto As New SentProducto.Producto()
    Dim sentPresupuesto As New SentPresupuesto2.Presupuesto()
    Dim CargarDatos As Boolean = True
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim dtImagen As New DataTable
    Dim Color1, Color2 As String
    Dim direccionImagen As String = ""
    Dim direccionTemporal As String = ""
    Private MemoryFile As MemoryStream
    Private datos As Byte()
    Dim tipo As Integer = 0
    Dim filtro As Long
    Dim pendenvio As New SentPendientesEnvio.PendientesEnvio()
    ''' <summary>
    ''' Six comma-separated values, in the same string form that redistribuirColumnas takes as its
    ''' proporcion parameter.
    ''' </summary>
    Dim proporcion As String = "13,20,13,10,17,24"
    Public listacomprobantes As List(Of String)


    Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        listacomprobantes = New List(Of String)()
        listacomprobantes.Add("Todos")
        listacomprobantes.Add("Facturas")
        listacomprobantes.Add("Notas de Crédito")
        listacomprobantes.Add("Notas de Remisión")

        MetroComboBox1.DataSource = listacomprobantes
        MetroComboBox1.SelectedIndex = 0


        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
    End Sub

    Private Sub PendientesEnvio_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A failed query is reported with MsgBox and the form still opens, with no data passed on.
        Try

            ' Ejecutar la consulta y obtener los datos
            Dim datos As DataTable = pendenvio.cargarGridPendientesEnvio()


            ' Pasar los datos al método mostrarDataGrid para llenar el DataGridView
            mostrarDataGrid(datos)

        Catch ex As Exception
            ' Manejar cualquier error que ocurra durante la carga de datos
            MsgBox("Error cargando datos: " & ex.Message)
        End Try
    End Sub

    Public Sub mostrarDataGrid(datos As DataTable)
        Try


        Catch ex As Exception

            MsgBox("Error mostrando datos en el DataGridView: " & ex.Message)
        End Try
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub


    Private Sub _Resize(sender As Object, e As EventArgs) Handles MyBase.Resize


    End Sub
    Public Sub redimencionarDatagrid(datagrid As DataGridView, menosancho As Integer, menosalto As Integer)

    End Sub

    Public Sub redistribuirColumnas(datagrid As DataGridView, proporcion As String)


    End Sub

    Private Sub datagridpendientes_CellClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub Tool1_Popup(sender As Object, e As PopupEventArgs)

    End Sub

    Private Sub MetroButton1_Click(sender As Object, e As EventArgs) Handles MetroButton1.Click

    End Sub

    Private Async Function ReenviarComprobante(tipocomprobante As String, numero As String) As Task
        ' This lookup sits outside the Try, so a failure here is not caught below and faults the
        ' returned Task instead.
        Dim urlApi As String = Principal.funcion.ExecuteScalar("SELECT URL_API FROM VENTASCONFIG")

        Try
        ' ToUpper makes the match case-insensitive. Any other type matches no Case and nothing is
        ' sent.
        Select Case tipocomprobante.ToUpper()
            Case "FACTURA"
                ' The number is trimmed and its single quotes are doubled so it fits inside the
                ' SQL string literal. The code found is sent as a one-element string array.
                Dim codVenta As Integer = CInt(Principal.funcion.ExecuteScalar("SELECT CODVENTA FROM VENTAS  WHERE NUMVENTA = '" & numero.Trim().Replace("'", "''") & "'"))
                ' The HttpClient is disposed only after the awaited request inside the block has
                ' finished.
                Using clienteHttp As New HttpClient()
                Dim cliente As New FE_PR.Client(urlApi, clienteHttp)
                Dim envio As New FE_PR.SendFacturas()
                envio.CodigoFactura = New String() {CStr(codVenta)}
                Dim respuesta As List(Of FE_PR.DE_Response) = Await cliente.ProcesarFacturaAsync(envio)
                End Using
                ' BeginInvoke posts the message to the form's UI thread, and it runs only after
                ' the API call has returned.
                Me.BeginInvoke(Sub() Principal.Mensaje("Enviando Factura: " & numero, Nothing))

            Case "NOTACREDITO"
                ' Same lookup as for invoices, but the code comes from DEVOLUCION by
                ' NUMDEVOLUCION.
                Dim codDevolucion As Integer = CInt(Principal.funcion.ExecuteScalar("SELECT CODDEVOLUCION FROM DEVOLUCION  WHERE NUMDEVOLUCION = '" & numero.Trim().Replace("'", "''") & "'"))
                Using clienteHttp As New HttpClient()
                Dim cliente As New FE_PR.Client(urlApi, clienteHttp)
                Dim envio As New FE_PR.SendNotaCredito()
                envio.CodigoNotaCredito = New String() {CStr(codDevolucion)}
                Dim respuesta As List(Of FE_PR.DE_Response) = Await cliente.ProcesarNotaCreditoAsync(envio)
                End Using
                Me.BeginInvoke(Sub() Principal.Mensaje("Enviando Nota De Credito: " & numero, Nothing))
        End Select

        Catch ex As Exception
            ' Errors from the lookups, the conversion or the API call all end here as a warning
            ' box.
            MsgBox("Error en: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Function
End Class
End Namespace
