Partial Public Class Funcion

    ''' <summary>
    ''' Exports the report as a PDF of that name (RangoExportacionTicket's invoices) into the folder
    ''' and the sub-folders the screen gives (an empty one is skipped), made where missing; returns
    ''' the file's path.
    ''' </summary>
    Public Function ExportToAutoPDF(ByVal reporte As CrystalDecisions.CrystalReports.Engine.ReportDocument, ByVal nombreArchivo As String, ByVal carpeta As String,
                                    ByVal subcarpeta1 As String, ByVal subcarpeta2 As String) As String
        Dim destino As String = IO.Path.Combine({carpeta, subcarpeta1, subcarpeta2}.Where(Function(c) Not String.IsNullOrWhiteSpace(c)).Select(Function(c) c.Trim).ToArray())
        IO.Directory.CreateDirectory(destino)
        Return ExportToPDF(reporte, nombreArchivo, destino)
    End Function

End Class
