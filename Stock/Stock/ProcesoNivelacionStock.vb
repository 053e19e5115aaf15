' Dialog that asks for Yes/No confirmation and then runs Funcion.NivelarStock, showing its
' returned value in an information box titled as finished. A No answer shows a cancellation notice
' and moves focus to the cancel button, which closes the form.
Imports Funcion.Funcion
Namespace stock
Partial Public Class ProcesoNivelacionStock
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    Dim Funcion As New Funcion.Funcion

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        If MessageBox.Show("Esta seguro que desea correr el Proceso de Nivelación de Stock...", _
                   "Nivelación de Stock", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            ' The call runs on the UI thread, so the form cannot respond until NivelarStock
            ' returns its message.
            MsgBox(Funcion.NivelarStock(), MsgBoxStyle.Information, "Proceso Culminado")
        Else
            MsgBox("Operación Cancelada...", MsgBoxStyle.Information)
            cmdCancelar.Focus()
        End If
    End Sub
End Class
End Namespace
