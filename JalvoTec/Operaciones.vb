''' <summary>
''' The audit flags that Reposicion hands to InsertarMovimiento: INSERCION marks the entry as an
''' insert, NOAUTORIZADO and NUMEROVACIO give 0 for the modify and delete flags.
''' </summary>
Public Enum OPERACIONES As Byte
    INSERCION = 1
End Enum

Public Module ValoresAuditoria
    Public Const NOAUTORIZADO As Byte = 0
    Public Const NUMEROVACIO As Byte = 0
End Module
