Namespace Stock
''' <summary>The layout of Ficha del Artículo without grouping (FichaArticuloN), as the other report classes of the screens.</summary>
Public Class infFichaArticuloSinGrupo
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "infFichaArticuloSinGrupo.rpt"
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
            Return "Stock.infFichaArticuloSinGrupo.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
End Namespace
