Imports EsquemasFacturacionElectronica

''' <summary>
''' Sends, as batches, the documents of one kind (its sender and table) dated in the period that
''' have not gone to the authority yet: one batch for each establishment (the first three digits
''' of the number).
''' </summary>
Public Class ProcesarLoteDE
    Inherits Form

    Private ReadOnly documento As IDocumentoElectronico
    Private ReadOnly datosTabla As DatosTabla

    Friend WithEvents dtpDesde As DateTimePicker
    Friend WithEvents dtpHasta As DateTimePicker
    Friend WithEvents cmdBuscar As Button
    Friend WithEvents cmdProcesar As Button
    Friend WithEvents dgDocumentos As DataGridView

    Public Sub New(ByVal documento As IDocumentoElectronico, ByVal datosTabla As DatosTabla)
        Me.documento = documento
        Me.datosTabla = datosTabla
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Dim lblDesde As New Label With {.Text = "Desde", .Location = New Point(12, 15), .AutoSize = True}
        dtpDesde = New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Location = New Point(60, 12), .Size = New Size(100, 20)}
        Dim lblHasta As New Label With {.Text = "Hasta", .Location = New Point(170, 15), .AutoSize = True}
        dtpHasta = New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Location = New Point(215, 12), .Size = New Size(100, 20)}
        cmdBuscar = New Button With {.Text = "&Buscar", .Location = New Point(325, 10), .Size = New Size(75, 25)}
        cmdProcesar = New Button With {.Text = "&Procesar", .Location = New Point(405, 10), .Size = New Size(75, 25), .Enabled = False}
        dgDocumentos = New DataGridView With {.Location = New Point(12, 45), .Size = New Size(468, 250), .ReadOnly = True, .AllowUserToAddRows = False}
        Armar(Me, "Procesar por Lote " & datosTabla.nombreTabla, New Size(492, 307), lblDesde, dtpDesde, lblHasta, dtpHasta, cmdBuscar, cmdProcesar, dgDocumentos)
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBuscar.Click
        dgDocumentos.DataSource = Configuracion.dSource.GetSinEnviar(datosTabla, dtpDesde.Value, dtpHasta.Value)
        cmdProcesar.Enabled = dgDocumentos.RowCount > 0
    End Sub

    Private Async Sub cmdProcesar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdProcesar.Click
        Dim documentos As DataTable = CType(dgDocumentos.DataSource, DataTable)
        cmdProcesar.Enabled = False
        Dim lotes As New Dictionary(Of String, DataTable)
        For Each fila As DataRow In documentos.Rows
            Dim establecimiento As String = CStr(fila(datosTabla.campoNumero)).Trim.PadRight(3).Substring(0, 3)
            If Not lotes.ContainsKey(establecimiento) Then lotes(establecimiento) = documentos.Clone()
            lotes(establecimiento).ImportRow(fila)
        Next
        For Each lote In lotes
            Await documento.ProcesarDocumentoElectronicoAsincrono(lote.Value, lote.Key, 0, Ws.TipoProcesado.Normal)
        Next
        cmdBuscar.PerformClick()
    End Sub

End Class
