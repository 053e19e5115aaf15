Namespace Stock
''' <summary>
''' The search dialog under the name that most screens give it: BuscadoresGrilla on the table and
''' columns of Principal's CodigoBus, NumCodigoBus, DescripcionBus and NombretablaBus. These
''' screens relabel its order-by-code option (ordenCodigo) and read the chosen row's code as
''' CodBuscar and its number as NumBuscar.
''' </summary>
Public Class BuscarCodigo
    Inherits BuscadoresGrilla

    Public ReadOnly Property ordenCodigo() As RadioButton
        Get
            Return opCodigo
        End Get
    End Property

    Public Shadows ReadOnly Property ResultadoBusqueda() As parametros
        Get
            Dim resultado As parametros = MyBase.ResultadoBusqueda
            resultado.CodBuscar = resultado.CodigoBuscar
            resultado.NumBuscar = resultado.NumeroBuscar
            Return resultado
        End Get
    End Property
End Class
End Namespace
