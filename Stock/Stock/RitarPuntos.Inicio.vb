Namespace Stock
Partial Public Class RitarPuntos

    ''' <summary>The names of the gradient's colours, kept for the screen's settings when it closes.</summary>
    Dim Color1, Color2 As String
    ''' <summary>True while the screen loads a voucher, so that its boxes' handlers don't react.</summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>The vouchers' codes that the first/previous/next/last buttons move through.</summary>
    Dim dtCodigo As DataTable
    ''' <summary>The days back from today that the voucher's date is checked against (none set: 0).</summary>
    Dim StockDias As Integer

    ''' <summary>The screen with its data classes and its lines' table made, as Canjes starts.</summary>
    Public Sub New()
        InitializeComponent()
        sentPuntos = New SentPuntos.Puntos
        sentAjustes = New SentAjustes.Ajustes
        sentFuncion = New Funcion.Funcion
        MakeTable()
    End Sub

End Class
End Namespace
