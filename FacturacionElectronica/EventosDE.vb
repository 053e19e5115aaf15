Imports EsquemasFacturacionElectronica

''' <summary>
''' The receiver's events on a document received (by its CDC): its conformity, partial conformity
''' (with the date the goods are expected), disconformity or non-recognition (with the reason), or
''' the notice of its receipt; each goes to the service under eventos/ as the issuer's events do,
''' and the authority's answer is shown.
''' </summary>
Public Class EventosDE
    Inherits Form

    ''' <summary>The receiver's events, numbered after the issuer's (Cancelacion: 1 cancellation, 2 voided range).</summary>
    Public Enum EventoReceptor
        Conformidad = 3
        ConformidadParcial = 4
        Disconformidad = 5
        Desconocimiento = 6
        NotificacionRecepcion = 7
    End Enum

    Friend WithEvents txtCDC As TextBox
    Friend WithEvents cbxEvento As ComboBox
    Friend WithEvents txtMotivo As TextBox
    Friend WithEvents dtpFecha As DateTimePicker
    Friend WithEvents txtEstablecimiento As TextBox
    Friend WithEvents cmdEnviar As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Dim lblCDC As New Label With {.Text = "CDC", .Location = New Point(12, 15), .AutoSize = True}
        txtCDC = New TextBox With {.Location = New Point(100, 12), .Size = New Size(330, 20), .MaxLength = 44}
        Dim lblEvento As New Label With {.Text = "Evento", .Location = New Point(12, 42), .AutoSize = True}
        cbxEvento = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(100, 39), .Size = New Size(200, 21)}
        cbxEvento.Items.AddRange([Enum].GetNames(GetType(EventoReceptor)))
        cbxEvento.SelectedIndex = 0
        Dim lblMotivo As New Label With {.Text = "Motivo", .Location = New Point(12, 69), .AutoSize = True}
        txtMotivo = New TextBox With {.Location = New Point(100, 66), .Size = New Size(330, 20)}
        Dim lblFecha As New Label With {.Text = "Fecha", .Location = New Point(12, 96), .AutoSize = True}
        dtpFecha = New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Location = New Point(100, 93), .Size = New Size(100, 20)}
        Dim lblEstablecimiento As New Label With {.Text = "Establecimiento", .Location = New Point(12, 123), .AutoSize = True}
        txtEstablecimiento = New TextBox With {.Location = New Point(100, 120), .Size = New Size(40, 20), .MaxLength = 3, .Text = "001"}
        cmdEnviar = New Button With {.Text = "&Enviar", .Location = New Point(355, 118), .Size = New Size(75, 25)}
        Armar(Me, "Eventos del Receptor", New Size(442, 155), lblCDC, txtCDC, lblEvento, cbxEvento, lblMotivo, txtMotivo, lblFecha, dtpFecha, lblEstablecimiento, txtEstablecimiento, cmdEnviar)
    End Sub

    ''' <summary>The event chosen for the CDC, as the service takes it, and the path it goes to.</summary>
    Private Function Evento(ByVal tipo As EventoReceptor, ByVal cdc As String, ByRef ruta As String) As Object
        ruta = "eventos/" & tipo.ToString.ToLower
        Select Case tipo
            Case EventoReceptor.Conformidad
                Return New EsquemasVarios.EventosReceptor.Conformidad With {.idEvento = tipo, .cdc = cdc}
            Case EventoReceptor.ConformidadParcial
                Return New EsquemasVarios.EventosReceptor.ConformidadParcial With {.idEvento = tipo, .cdc = cdc, .fechaEstimadaRecepcion = dtpFecha.Value.Date}
            Case EventoReceptor.Disconformidad
                Return New EsquemasVarios.EventosReceptor.Disconformidad With {.idEvento = tipo, .cdc = cdc, .motivo = txtMotivo.Text.Trim}
            Case EventoReceptor.Desconocimiento
                Return New EsquemasVarios.EventosReceptor.Desconocimiento With {.idEvento = tipo, .cdc = cdc, .fechaEmision = dtpFecha.Value.Date, .fechaRecepcion = Today, .motivo = txtMotivo.Text.Trim}
            Case Else
                Return New EsquemasVarios.EventosReceptor.NotificacionRecepcion With {.idEvento = tipo, .cdc = cdc, .fechaEmision = dtpFecha.Value.Date, .fechaRecepcion = Today}
        End Select
    End Function

    Private Async Sub cmdEnviar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEnviar.Click
        Dim tipo = CType([Enum].Parse(GetType(EventoReceptor), CStr(cbxEvento.SelectedItem)), EventoReceptor)
        If txtCDC.Text.Trim = "" OrElse ((tipo = EventoReceptor.Disconformidad OrElse tipo = EventoReceptor.Desconocimiento) AndAlso txtMotivo.Text.Trim = "") Then
            MsgBox("Ingrese el CDC y, para una disconformidad o un desconocimiento, el motivo", MsgBoxStyle.Information, Text)
            Exit Sub
        End If
        Dim ruta As String = Nothing
        Dim solicitud As Object = Evento(tipo, txtCDC.Text.Trim, ruta)
        cmdEnviar.Enabled = False
        Try
            Dim resultado = Cancelacion.PrimerResultado(Await Cancelacion.EnviarEvento(ruta, solicitud, txtEstablecimiento.Text, "EventosDE"))
            If resultado IsNot Nothing Then MsgBox(resultado.estado & vbCrLf & resultado.mensaje, MsgBoxStyle.Information, Text)
        Finally
            cmdEnviar.Enabled = True
        End Try
    End Sub

End Class
