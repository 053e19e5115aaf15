Imports EsquemasFacturacionElectronica

''' <summary>
''' Asks the authority for the state of a document by its CDC and shows the answer; the window's
''' automatic pass writes the answers it gets back through ActualizaEstadoSet.
''' </summary>
Public Class ConsultarCDC
    Inherits Form

    Friend WithEvents txtCDC As TextBox
    Friend WithEvents cmdConsultar As Button
    Friend WithEvents txtRespuesta As TextBox

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Dim lblCDC As New Label With {.Text = "CDC", .Location = New Point(12, 15), .AutoSize = True}
        txtCDC = New TextBox With {.Location = New Point(50, 12), .Size = New Size(330, 20), .MaxLength = 44}
        cmdConsultar = New Button With {.Text = "&Consultar", .Location = New Point(390, 10), .Size = New Size(75, 25)}
        txtRespuesta = New TextBox With {.Location = New Point(12, 45), .Size = New Size(453, 150), .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical}
        AcceptButton = cmdConsultar
        Armar(Me, "Consultar por CDC", New Size(477, 207), lblCDC, txtCDC, cmdConsultar, txtRespuesta)
    End Sub

    Private Async Sub cmdConsultar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConsultar.Click
        If txtCDC.Text.Trim = "" Then
            MsgBox("Ingrese el CDC", MsgBoxStyle.Information, "Consultar por CDC")
            Exit Sub
        End If
        cmdConsultar.Enabled = False
        Try
            Dim respuesta As EsquemasVarios.ConsultaCDC = Await New Ws().ConsultaCDCAUTOMATICO(txtCDC.Text.Trim)
            If respuesta Is Nothing Then
                txtRespuesta.Text = "La SET no respondió por el CDC " & txtCDC.Text.Trim
            Else
                txtRespuesta.Text = "Estado: " & respuesta.estadoFactura & vbCrLf & "Protocolo: " & respuesta.protocoloAutorizacion & vbCrLf &
                                    "Documento: " & respuesta.nroDocumento & vbCrLf & "Receptor: " & respuesta.razonSocialRepector & vbCrLf & respuesta.mensaje
            End If
        Catch ex As Exception
            txtRespuesta.Text = "No se pudo consultar el CDC: " & ex.Message
        Finally
            cmdConsultar.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Writes the authority's answer (state, message, protocol) on the document of this code
    ''' (campoDE) in its answer table (nombreTabla); True when it was written.
    ''' </summary>
    Public Function ActualizaEstadoSet(ByVal codigo As String, ByVal estadoSet As String, ByVal nombreTabla As String, ByVal mensajeSet As String, ByVal campoDE As String, ByVal protocolo As String) As Boolean
        Return Configuracion.dSource.ActualizarEstadoSet(nombreTabla, campoDE, codigo, estadoSet, mensajeSet, protocolo)
    End Function

End Class
