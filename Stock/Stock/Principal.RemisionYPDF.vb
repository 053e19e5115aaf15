Imports CrystalDecisions.Shared

Namespace Stock
Partial Module Principal

    ''' <summary>1 while a sale's delivery note is being made from the sale's screen, else 0: a goods' receipt then keeps the date it has.</summary>
    Public generaremision As Integer

    ''' <summary>This machine's stamp number (NroTimbrado of ElriVo.xml), as the goods' receipt by delivery note hands it with the note.</summary>
    Public ReadOnly Property NroTimbradoRemision As String
        Get
            Return NroTimbrado
        End Get
    End Property

    ''' <summary>
    ''' A day's report of movements (its rows of the log) as a PDF in memory, in the list layout (infLinea),
    ''' titled with the report's name and date: what Reporte por Correo saves and the timer's daily mails attach.
    ''' </summary>
    Public Function CrearPDFEnMemoria(ByVal datos As DataTable, ByVal titulo As String, ByVal fecha As String) As Byte()
        Dim informe As New DataSet(titulo & " " & fecha)
        informe.Tables.Add(datos.Copy)
        Using reporte As New infLinea, pdf As New IO.MemoryStream
            reporte.SetDataSource(informe)
            reporte.ExportToStream(ExportFormatType.PortableDocFormat).CopyTo(pdf)
            Return pdf.ToArray
        End Using
    End Function

End Module
End Namespace
