Imports CrystalDecisions.CrystalReports.Engine

Namespace Stock
''' <summary>
''' The typed report of the lines of a preparation order still to prepare (impOrdenPreparacionPendiente.rpt), which the chief's
''' preparation screen fills and prints; it names none of its sections.
''' </summary>
Public Class impOrdenPreparacionPendiente
    Inherits ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "impOrdenPreparacionPendiente.rpt"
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
            Return "Stock.impOrdenPreparacionPendiente.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
End Namespace
