Namespace Stock
''' <summary>The layout of Comisión de Profesionales (RangoComisionProfesionales), as the other report classes of the screens.</summary>
Public Class infComisionProfesionales
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "infComisionProfesionales.rpt"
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
            Return "Stock.infComisionProfesionales.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
End Namespace
