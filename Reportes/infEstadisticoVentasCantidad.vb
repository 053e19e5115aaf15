Namespace Reportes
''' <summary>
''' The report of Informes > Estadisticos > Ventas > Por Cantidad (RangoEstadisticoVentasCantidad): the quantities sold per product and month.
''' </summary>
Public Class infEstadisticoVentasCantidad
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "infEstadisticoVentasCantidad.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set
            'Do nothing
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            Return "Reportes.infEstadisticoVentasCantidad.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
End Class
End Namespace
