Imports System.Drawing.Drawing2D

Namespace Stock
''' <summary>
''' The closing date of an egg production (PRODUCCIONHUEVOS' Cerrar Producción): the date proposed
''' in Fecha1, accepted when it is not before fechaMinima, the production's start.
''' </summary>
Public Class FechaCierreProduccionHuevos
    Inherits System.Windows.Forms.Form

    Public color1, color2 As Color
    Public fechaMinima As String
    Friend WithEvents Fecha1 As New Fecha.Fecha With {.Location = New Point(96, 20), .Size = New Size(104, 20)}
    Friend WithEvents cmdAceptar As New Button With {.Text = "&Aceptar", .Location = New Point(40, 60)}
    Friend WithEvents cmdCancelar As New Button With {.Text = "&Cancelar", .Location = New Point(130, 60), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "Fecha de Cierre"
        ClientSize = New Size(250, 100)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        Controls.AddRange({New Label With {.Text = "Fecha Fin", .Location = New Point(16, 22), .AutoSize = True, .BackColor = Color.Transparent}, Fecha1, cmdAceptar, cmdCancelar})
        AcceptButton = cmdAceptar
        CancelButton = cmdCancelar
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        If ClientRectangle.Width = 0 OrElse ClientRectangle.Height = 0 Then Return
        Using brocha As New LinearGradientBrush(ClientRectangle, color1, color2, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brocha, ClientRectangle)
        End Using
    End Sub

    Private Sub cmdAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        If Not IsDate(Fecha1.Text) Then
            MsgBox("Ingrese una fecha válida", MsgBoxStyle.Information, Text)
        ElseIf IsDate(fechaMinima) AndAlso CDate(Fecha1.Text) < CDate(fechaMinima) Then
            MsgBox("La fecha de cierre no puede ser anterior al inicio de la producción (" & fechaMinima & ")", MsgBoxStyle.Information, Text)
        Else
            DialogResult = DialogResult.OK
        End If
    End Sub
End Class
End Namespace
