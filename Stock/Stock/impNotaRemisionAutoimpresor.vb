Namespace Stock
''' <summary>The layout of the delivery note on the self-printing stamp that the order-preparation and reprint screens print, as the other report classes of the screens.</summary>
Public Class impNotaRemisionAutoimpresor
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "impNotaRemisionAutoimpresor.rpt"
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
            Return "Stock.impNotaRemisionAutoimpresor.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
End Namespace
