''' <summary>
''' The branch and the collector of a sale or of a return, by number (NUMSUCURSAL, NUMCOBRADOR), as
''' the mail of an electronic document prints them. A return has no collector of its own: it is the
''' one of the sale it returns (DEVOLUCION.CODVENTA). "0" when there is none.
''' </summary>
Partial Public Class Funcion

    Public Function Validar_Sucursal(ByVal codventa As Long) As String
        Return Numero(Consultar("SELECT S.NUMSUCURSAL FROM VENTAS V INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL WHERE V.CODVENTA = @VALOR", codventa))
    End Function

    Public Function Validar_Cobrador(ByVal codventa As Long) As String
        Return Numero(Consultar("SELECT C.NUMCOBRADOR FROM VENTAS V INNER JOIN COBRADOR C ON C.CODCOBRADOR = V.CODCOBRADOR WHERE V.CODVENTA = @VALOR", codventa))
    End Function

    Public Function Validar_Sucursal_Dev(ByVal coddevolucion As Long) As String
        Return Numero(Consultar("SELECT S.NUMSUCURSAL FROM DEVOLUCION D INNER JOIN SUCURSAL S ON S.CODSUCURSAL = D.CODSUCURSAL WHERE D.CODDEVOLUCION = @VALOR", coddevolucion))
    End Function

    Public Function Validar_Cobrador_dEV(ByVal coddevolucion As Long) As String
        Return Numero(Consultar("SELECT C.NUMCOBRADOR FROM DEVOLUCION D INNER JOIN VENTAS V ON V.CODVENTA = D.CODVENTA " &
                                "INNER JOIN COBRADOR C ON C.CODCOBRADOR = V.CODCOBRADOR WHERE D.CODDEVOLUCION = @VALOR", coddevolucion))
    End Function

    Private Shared Function Numero(ByVal valor As Object) As String
        If valor Is Nothing OrElse IsDBNull(valor) Then Return "0"
        Return CStr(valor).Trim
    End Function

End Class
