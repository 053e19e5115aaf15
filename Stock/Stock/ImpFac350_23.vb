Namespace Stock
''' <summary>The layout of the cash sale screen's invoice on the 350 form (VentasCaja's Impfactura and Impfactura350), as the other report classes of the screens.</summary>
Public Class ImpFac350_23
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "ImpFac350_23.rpt"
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
            Return "Stock.ImpFac350_23.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
End Namespace
