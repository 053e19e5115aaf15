Namespace Stock
''' <summary>
''' The account search: Buscar over Funcion.BuscarCuenta's rows, whose callers keep only the accounts
''' that take entries (CargarConoSinAsentables) and read the chosen one as CodBuscarCuenta and
''' NumBuscarCuenta.
''' </summary>
Public Class BuscarCuenta
    Inherits Buscar
End Class
End Namespace
