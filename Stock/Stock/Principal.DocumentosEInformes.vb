Imports System.IO
Imports System.Reflection
Imports System.Xml

Namespace Stock
Partial Module Principal

    ''' <summary>The branch of the purchase that a CompraCOPIA screen shows or saves last.</summary>
    Public COD_SUCURSAL As Long

    ''' <summary>
    ''' The date a new document starts with (the purchase by group, the debit notes): the day of the
    ''' session's computer, as the other screens fill their dates.
    ''' </summary>
    Public ReadOnly Property Fecha_Factura As String
        Get
            Return Now.ToShortDateString
        End Get
    End Property

    ''' <summary>
    ''' Reads the electronic invoicing settings (CONFIGURACIONDE) of the company of the session again,
    ''' after Configuración DE saves them, so that the next document is sent with them.
    ''' </summary>
    Public Sub CargarConfiguracionesDE()
        FacturacionElectronica.Configuracion.EmpCodigo = CShort(EmpCodigo)
        FacturacionElectronica.Configuracion.config = Nothing
    End Sub

    ''' <summary>The table RUC_SET checks a new RUC against, which the counter's customer screen sets before it opens it.</summary>
    Public TABLACONSUTARUC As String
    ''' <summary>The number of the counter customer just saved (ClienteMostradorFE), for the screen that opened it.</summary>
    Public CODIGOCLIENTESSSS As String

    ''' <summary>The folder the scale's price file is exported to (Configurar Destino Báscula).</summary>
    Public DestinoTXT As String

    ''' <summary>
    ''' Reads the scale's export folder, key DestinoTXT of ElriVo2.xml's Usuario section beside the
    ''' program, which Configurar Destino Báscula writes.
    ''' </summary>
    Public Sub LeerDirExportacion()
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(Path.GetDirectoryName([Assembly].GetExecutingAssembly().Location) & "\ElriVo2.xml")
        For Each nodo As XmlNode In xmlDoc("configuration")("Usuario")
            If nodo.Name = "add" AndAlso nodo.Attributes.GetNamedItem("key").Value = "DestinoTXT" Then DestinoTXT = nodo.Attributes.GetNamedItem("value").Value
        Next
    End Sub

    ''' <summary>
    ''' Shows a report with its data in a new viewer, maximised and not modal, as the screens' report
    ''' buttons do; the report stays in reporte.
    ''' </summary>
    Public Sub MostrarInforme(ByVal informeNuevo As CrystalDecisions.CrystalReports.Engine.ReportDocument, ByVal datos As Object)
        Ver = New VerInformes
        reporte = informeNuevo
        reporte.SetDataSource(datos)
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

End Module
End Namespace
