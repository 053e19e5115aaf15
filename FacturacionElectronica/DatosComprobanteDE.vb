''' <summary>
''' The electronic data of one document, as the sale, return, remission and transfer screens show it
''' from their link: its number, CDC, the tax authority's state and message, the batch's protocol,
''' the state of its cancellation, when the answer came and the signed XML, read from the document's
''' table and its answer table (DatosTabla). A document without an answer shows its number alone.
''' </summary>
Public Class DatosComprobanteDE
    Inherits Form

    Private ReadOnly codigo As Long
    Private ReadOnly datosTabla As EsquemasFacturacionElectronica.DatosTabla
    Private ReadOnly campos As New Dictionary(Of String, TextBox)
    Private txtXml As TextBox
    Private WithEvents cmdCerrar As Button

    ''' <summary>The user, company and system are those of the screen that opens it.</summary>
    Public Sub New(ByVal codigo As Long, ByVal datosTabla As EsquemasFacturacionElectronica.DatosTabla, ByVal UsuCodigo As Integer, ByVal EmpCodigo As Short, ByVal NumSistemas As String)
        Me.codigo = codigo
        Me.datosTabla = datosTabla
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Dim y As Integer = 12
        For Each campo As String() In {New String() {"NUMERO", "Número"}, New String() {"CDC", "CDC"}, New String() {"ESTADOSET", "Estado SET"},
                                      New String() {"MENSAJESET", "Mensaje SET"}, New String() {"PROTOCOLO", "Protocolo"},
                                      New String() {"ESTADOSET_ANULADO", "Cancelación"}, New String() {"FECGRA", "Fecha"}}
            Controls.Add(New Label With {.Text = campo(1), .Location = New Point(12, y + 3), .AutoSize = True})
            Dim caja As New TextBox With {.ReadOnly = True, .Location = New Point(110, y), .Size = New Size(460, 21)}
            campos.Add(campo(0), caja)
            Controls.Add(caja)
            y += 27
        Next
        Controls.Add(New Label With {.Text = "XML firmado", .Location = New Point(12, y + 3), .AutoSize = True})
        txtXml = New TextBox With {.ReadOnly = True, .Multiline = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Location = New Point(110, y), .Size = New Size(460, 150)}
        cmdCerrar = New Button With {.Text = "&Cerrar", .Location = New Point(495, y + 160), .Size = New Size(75, 25)}
        Controls.AddRange(New Control() {txtXml, cmdCerrar})
        Text = "Datos del Comprobante Electrónico"
        ClientSize = New Size(584, y + 197)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False
        CancelButton = cmdCerrar
    End Sub

    Private Sub DatosComprobanteDE_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim fila As DataRow = Configuracion.dSource.GetDatosComprobante(codigo, datosTabla)
        If fila Is Nothing Then Exit Sub
        For Each campo In campos
            If Not IsDBNull(fila(campo.Key)) Then campo.Value.Text = CStr(fila(campo.Key)).Trim
        Next
        If Not IsDBNull(fila("XML_FIRMADO")) Then txtXml.Text = CStr(fila("XML_FIRMADO"))
    End Sub

    Private Sub cmdCerrar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCerrar.Click
        Close()
    End Sub

End Class
