Partial Public Class VentasDistribuidora

    ''' <summary>
    ''' The top-up service's send_sale address, which WS_paminicarga hands to the database's MINICARGA: the
    ''' Minicarga key of ElriVo.xml beside the program.
    ''' </summary>
    Private Shared Function DireccionMinicarga() As String
        Dim xml As New Xml.XmlDocument
        xml.Load(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(VentasDistribuidora).Assembly.Location), "ElriVo.xml"))
        Return xml.SelectSingleNode("configuration/Usuario/add[@key='Minicarga']/@value").Value.Trim
    End Function

End Class
