Namespace Stock
''' <summary>The printed delivery note of the sales and delivery screens, filled by Informes.ImpNotaRemision (a sale) or Informes.ImpEntregaMercaderia (a delivery).</summary>
Public Class impNotaRemision
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "impNotaRemision.rpt"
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
            Return "Stock.impNotaRemision.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
End Namespace
