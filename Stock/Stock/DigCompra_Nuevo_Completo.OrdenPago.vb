Namespace Stock
Partial Public Class DigCompra_Nuevo_Completo
    ''' <summary>The payment order of the purchase on screen (Reportes.infOrdenPago), as the purchase screens print it.</summary>
    Private Sub ImprimirOrdenPago()
        Dim ver As New VerInformes
        Dim reporte As New Reportes.infOrdenPago
        reporte.SetDataSource(informe.InfOrdenPago(CLng(Val(TextBox5.Tag))))
        ver.MyCrystalReportViewer1.ReportSource = reporte
        ver.WindowState = FormWindowState.Maximized
        ver.ShowDialog()
    End Sub
End Class
End Namespace
