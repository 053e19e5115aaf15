Namespace SentRubroCliente
''' <summary>
''' The customers' trades (RUBROCLIENTE) of the Rubro de Cliente screen: a number and a description
''' per company, which the customers' CODRUBROCLIENTE names.
''' </summary>
Public Class RubroCliente
    Inherits SentTablas.TablaReparto

    Public Sub New()
        MyBase.New("RUBROCLIENTE", "RUBROCLIENTE", "Rubro de Cliente")
    End Sub
End Class
End Namespace
