' Splash form that turns on Timer1 when it loads and closes itself on the first tick, so it stays
' visible for one timer interval.
Namespace Stock
Partial Public Class Presentacion
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    Private Sub Presentacion_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        Me.Close()
    End Sub
End Class
End Namespace
