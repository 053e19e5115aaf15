Imports EsquemasFacturacionElectronica

''' <summary>
''' The screen that cancels an approved document of one kind (its table and sender): the CDC and
''' the establishment it was issued from are typed, the reason is chosen in frmMotivoCancelacion and
''' AnularComprobante asks the authority.
''' </summary>
Partial Public Class Cancelacion
    Inherits Form

    Public ReadOnly Tabla As DatosTabla
    Public ReadOnly Documento As IDocumentoElectronico

    Friend WithEvents txtCDC As TextBox
    Friend WithEvents txtEstablecimiento As TextBox
    Friend WithEvents cmdAnular As Button

    Public Sub New(ByVal datosTabla As DatosTabla, ByVal documento As IDocumentoElectronico)
        Me.Tabla = datosTabla
        Me.Documento = documento
        Dim lblCDC As New Label With {.Text = "CDC", .Location = New Point(12, 15), .AutoSize = True}
        txtCDC = New TextBox With {.Location = New Point(100, 12), .Size = New Size(330, 20), .MaxLength = 44}
        Dim lblEstablecimiento As New Label With {.Text = "Establecimiento", .Location = New Point(12, 42), .AutoSize = True}
        txtEstablecimiento = New TextBox With {.Location = New Point(100, 39), .Size = New Size(40, 20), .MaxLength = 3, .Text = "001"}
        cmdAnular = New Button With {.Text = "&Anular", .Location = New Point(355, 37), .Size = New Size(75, 25)}
        Armar(Me, "Cancelación " & datosTabla.nombreTabla, New Size(442, 75), lblCDC, txtCDC, lblEstablecimiento, txtEstablecimiento, cmdAnular)
    End Sub

    Private Async Sub cmdAnular_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnular.Click
        If txtCDC.Text.Trim = "" Then
            MsgBox("Ingrese el CDC", MsgBoxStyle.Information, Text)
            Exit Sub
        End If
        Using motivo As New frmMotivoCancelacion(0)
            If motivo.ShowDialog() <> DialogResult.Yes Then Exit Sub
            cmdAnular.Enabled = False
            Try
                If Await AnularComprobante(txtCDC.Text.Trim, motivo.cbxMotivoSET.Text, CInt(motivo.cbxMotivoSET.SelectedValue), txtEstablecimiento.Text, Tabla) Then
                    MsgBox("Comprobante " & txtCDC.Text.Trim & " cancelado", MsgBoxStyle.Information, Text)
                End If
            Finally
                cmdAnular.Enabled = True
            End Try
        End Using
    End Sub

End Class
