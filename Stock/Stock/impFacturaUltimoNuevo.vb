Namespace Stock
''' <summary>The printed invoice of a sale in the newest layout, filled by Informes.ImpFacturaUltimoNuevo.</summary>
Public Class impFacturaUltimoNuevo
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "impFacturaUltimoNuevo.rpt"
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
            Return "Stock.impFacturaUltimoNuevo.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
End Namespace
