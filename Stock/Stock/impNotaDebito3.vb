Namespace Stock
''' <summary>The printed debit note of the sales screens and of the voucher range (RangoComprobante), on A4 with the margins each caller sets.</summary>
Public Class impNotaDebito3
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "impNotaDebito3.rpt"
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
            Return "Stock.impNotaDebito3.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
End Namespace
