Imports CrystalDecisions.CrystalReports.Engine

Namespace Stock
''' <summary>
''' The typed report of the preparation order (impOrdenPreparacion.rpt), which the preparation
''' order screens fill and print; none of them names its sections.
''' </summary>
Public Class impOrdenPreparacion
    Inherits ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "impOrdenPreparacion.rpt"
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
            Return "Stock.impOrdenPreparacion.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
End Namespace
