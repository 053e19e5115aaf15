''' <summary>
''' Asks for the tax authority's reason before a document is cancelled or its number voided: the
''' reasons of the kind given (MOTIVOEMISION.CODTIPOMOTIVO) in cbxMotivoSET; Aceptar closes with
''' DialogResult.Yes, Cancelar with No.
''' </summary>
Public Class frmMotivoCancelacion
    Inherits Form

    Public WithEvents cbxMotivoSET As ComboBox
    Friend WithEvents cmdAceptar As Button
    Friend WithEvents cmdCancelar As Button
    Private ReadOnly tipoMotivo As Integer

    Public Sub New(ByVal tipoMotivo As Integer)
        Me.tipoMotivo = tipoMotivo
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Dim lblMotivo As New Label With {.Text = "Motivo", .Location = New Point(12, 15), .AutoSize = True}
        cbxMotivoSET = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(70, 12), .Size = New Size(300, 21)}
        cmdAceptar = New Button With {.Text = "&Aceptar", .Location = New Point(214, 48), .Size = New Size(75, 25)}
        cmdCancelar = New Button With {.Text = "&Cancelar", .Location = New Point(295, 48), .Size = New Size(75, 25)}
        Text = "Motivo de Cancelación"
        ClientSize = New Size(384, 85)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False
        AcceptButton = cmdAceptar
        CancelButton = cmdCancelar
        Controls.AddRange(New Control() {lblMotivo, cbxMotivoSET, cmdAceptar, cmdCancelar})
    End Sub

    Private Sub frmMotivoCancelacion_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        cbxMotivoSET.DataSource = Configuracion.dSource.GetMotivos(tipoMotivo)
        cbxMotivoSET.DisplayMember = "Nombre"
        cbxMotivoSET.ValueMember = "Codigo"
    End Sub

    Private Sub cmdAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAceptar.Click
        If cbxMotivoSET.SelectedIndex < 0 Then
            MsgBox("Seleccione un motivo", MsgBoxStyle.Information, "Facturación Electrónica")
            Exit Sub
        End If
        DialogResult = DialogResult.Yes
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancelar.Click
        DialogResult = DialogResult.No
    End Sub

End Class
