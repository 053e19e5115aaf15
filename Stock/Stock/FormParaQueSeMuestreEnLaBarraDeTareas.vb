' Closes the form about 100 milliseconds after it loads, using a timer that fires once and then
' stops and disposes of itself.
Namespace Stock
Partial Public Class FormParaQueSeMuestreEnLaBarraDeTareas

    Public Sub New()

        InitializeComponent()

    End Sub

    Private Sub FormParaQueSeMuestreEnLaBarraDeTareas_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim t As New Timer() With {
            .Interval = 100
        }
        ' Stopping and disposing of the timer in its first tick keeps this handler from running
        ' again.
        AddHandler t.Tick, Sub()
                               Close()
                               t.Stop()
                               t.Dispose()
                           End Sub
        t.Start()
    End Sub

End Class
End Namespace
