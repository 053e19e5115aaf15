Namespace Stock
Module SesionCajaMotel
    ''' <summary>
    ''' Shared module-level state; these zero and empty initial values are the same ones
    ''' LimpiarSesionCajaMotel writes back.
    ''' </summary>
    Public CodAperturaMotel As Long = 0
    Public NumCajaMotel As Long = 0
    Public CodCobradorMotel As Long = 0
    Public NumeroCajaMotel As String = ""
    Public DesCobradorMotel As String = ""

    ' Limpia los datos de la sesión de caja
    Public Sub LimpiarSesionCajaMotel()
        ' Restores each field to its declared initial value.
        CodAperturaMotel = 0
        NumCajaMotel = 0
        CodCobradorMotel = 0
        NumeroCajaMotel = ""
        DesCobradorMotel = ""
    End Sub
End Module
End Namespace
