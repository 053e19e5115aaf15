Namespace Reportes
Public Class infVentasTarjetaCreditos
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "infVentasTarjetaCreditos.rpt"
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
            Return "Reportes.infVentasTarjetaCreditos.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
End Class
End Namespace
