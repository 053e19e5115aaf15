Namespace Stock
''' <summary>The printed electronic invoice with the logo of the sale (RangoImpresionFacturas: Cabecera's Logo), laid out as ImpFacturaElectronica.</summary>
Public Class impFacturaElectronicaLogo
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "impFacturaElectronicaLogo.rpt"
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
            Return "Stock.impFacturaElectronicaLogo.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
End Namespace
