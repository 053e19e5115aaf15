Namespace Stock
''' <summary>The printed transfer that the delivery screens make of a delivery note (EntregaMercaderiaRemision, EntregaMercaderiaRemisionCOPIA2), filled by Informes.ImpTransferenciaAuto.</summary>
Public Class ImpTransferenciaAuto
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "ImpTransferenciaAuto.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            Return "Stock.ImpTransferenciaAuto.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
End Namespace
