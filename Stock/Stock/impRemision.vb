Namespace Stock
''' <summary>The remission of a sale's goods that the sales screens print after the Remision dialog, filled by Informes.ImpRemision.</summary>
Public Class impRemision
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "impRemision.rpt"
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
            Return "Stock.impRemision.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
End Namespace
