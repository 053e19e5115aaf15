Namespace Stock
''' <summary>
''' The approval of a credit increase request (Solicitud de Aumento de Crédito): the question, the
''' customer's current limit and what he owes, and the observations; Aprobar answers OK, Rechazar
''' Abort and Cancelar (or Escape) Cancel. The caller reads Observaciones.
''' </summary>
Public Class formAutorizacionCredito
    Inherits System.Windows.Forms.Form

    Private ReadOnly txtObservaciones As New TextBox With {.Multiline = True, .Location = New Point(12, 96), .Size = New Size(360, 60), .MaxLength = 200}

    Public Sub New(ByVal mensaje As String, ByVal limiteCredito As Object, ByVal saldo As Object)
        Text = "Autorización de Crédito"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False : MinimizeBox = False
        ClientSize = New Size(384, 200)
        Controls.Add(New Label With {.Text = mensaje, .Location = New Point(12, 12), .Size = New Size(360, 20)})
        Controls.Add(New Label With {.Text = "Límite de crédito actual: " & Format(Val(limiteCredito & ""), "#,##0.##"), .Location = New Point(12, 36), .Size = New Size(360, 18)})
        Controls.Add(New Label With {.Text = "Saldo a cobrar: " & Format(Val(saldo & ""), "#,##0.##"), .Location = New Point(12, 56), .Size = New Size(360, 18)})
        Controls.Add(New Label With {.Text = "Observaciones", .Location = New Point(12, 78), .Size = New Size(360, 16)})
        Controls.Add(txtObservaciones)
        Dim aprobar As New Button With {.Text = "&Aprobar", .DialogResult = DialogResult.OK, .Location = New Point(126, 166)}
        Dim rechazar As New Button With {.Text = "&Rechazar", .DialogResult = DialogResult.Abort, .Location = New Point(210, 166)}
        Dim cancelar As New Button With {.Text = "&Cancelar", .DialogResult = DialogResult.Cancel, .Location = New Point(294, 166)}
        Controls.AddRange({aprobar, rechazar, cancelar})
        AcceptButton = aprobar
        CancelButton = cancelar
    End Sub

    Public ReadOnly Property Observaciones As String
        Get
            Return txtObservaciones.Text.Trim
        End Get
    End Property

End Class
End Namespace
