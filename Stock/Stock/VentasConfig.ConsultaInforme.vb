Namespace Stock
Partial Public Class VentasConfig
    ''' <summary>
    ''' Informe: the configuration shown (infVentasConfig) in the report viewer.
    ''' </summary>
    Public Sub InformeVentasConfig()
        Dim Ver As New VerInformes
        Dim reporte As New infVentasConfig
        reporte.SetDataSource(objVentasConfig.DsRecorrerDescripcion(Val(TextBox1.Text), EmpCodigo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
End Class
End Namespace
