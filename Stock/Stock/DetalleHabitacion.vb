Namespace Stock
''' <summary>
''' A motel room as the rooms screen (FrmHabitaciones), its cards (UcHabitacion) and the stay
''' screen (MovimientoHabitacion2) share it: the room, its type and state (LIB, OCU, PEL, LIM, MAN),
''' and the active stay with its rate (SentHabitacion.Habitacion reads them). The times are in
''' minutes and the prices in the stay's currency; a date that is not set is Nothing.
''' </summary>
Public Class DetalleHabitacion
    Public Property CodHabitacion As Long
    Public Property NumeroHabitacion As String = ""
    Public Property CodSucursalFrigobar As Long
    Public Property CodTipoHabitacion As Long
    Public Property TipoHabitacion As String = ""
    Public Property DesTipoHabitacion As String = ""
    Public Property CodEstadoHabitacion As Long
    Public Property EstadoHabitacion As String = ""
    Public Property DesEstadoHabitacion As String = ""

    Public Property CodEstadia As Long
    Public Property FechaHoraIngreso As Date?
    Public Property FechaHoraSalida As Date?
    Public Property CodTarifaHabitacion As Long
    Public Property CodDiaTarifa As Long
    Public Property LineaTarifa As Long
    Public Property CantidadPersonas As Integer
    Public Property CodVehiculoCaja As Long
    Public Property Vehiculo As String = ""
    Public Property PrecioBaseTarifa As Decimal
    Public Property PrecioHabitacion As Decimal
    Public Property MinutosContratados As Integer
    Public Property TiempoAdicional As Integer
    Public Property TiempoGracia As Integer
    Public Property PrecioAdicional As Decimal
    Public Property PrecioDormida As Decimal
    Public Property Dormida As Boolean
    Public Property FechaInicioDormida As Date?
    Public Property FechaFinDormida As Date?
    Public Property PrecioDormidaAplicado As Decimal
    Public Property ImportePrevioDormida As Decimal
End Class
End Namespace
