Namespace Stock
''' <summary>
''' The search dialog that the product, account and label screens open: BuscarCodigo on the table
''' and columns of Principal's CodigoBus, NumCodigoBus, DescripcionBus and NombretablaBus, with the
''' caller's sentencia_where; the chosen row's code is read as CodBuscar.
''' </summary>
Public Class BuscarProducto
    Inherits BuscarCodigo
End Class
End Namespace
