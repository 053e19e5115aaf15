Namespace Stock
''' <summary>The pre-printed credit note of the Nota de Crédito screen (NotaCredito.PrintReport), as the other report classes of the screens.</summary>
Public Class ImpNotaCreditolx350
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "ImpNotaCreditolx350.rpt"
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
            Return "Stock.ImpNotaCreditolx350.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
End Namespace
