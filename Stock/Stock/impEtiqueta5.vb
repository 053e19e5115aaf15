Namespace Stock
''' <summary>The layout of the labels of Impresión de Código de Barra (ImpresionNueva), its third layout, as the other report classes of the screens.</summary>
Public Class impEtiqueta5
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "impEtiqueta5.rpt"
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
            Return "Stock.impEtiqueta5.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
End Namespace
