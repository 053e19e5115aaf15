Namespace Stock
Partial Module Principal

    ''' <summary>
    ''' The validity of the stamp (timbrado) of the voucher being printed, its end and its start, as the
    ''' sales screens read them from their PC's voucher row (DETPC.VALIDEZ, INICIOVALIDEZ) for the printing.
    ''' </summary>
    Public FechaValidez, FechaValidezInicio As String

    ''' <summary>The helpers of Funcion under the name some screens give them.</summary>
    Public sentFunction As New Funcion.Funcion

    ''' <summary>
    ''' Whether a movement of that date may still be entered, changed or voided: its date must fall
    ''' after the end of the company's last stock closing (STOCKCIERRE). Every date passes while no
    ''' period is closed; a text that is no date (an empty one for a NULL) passes only then.
    ''' </summary>
    Public Function ControlFechaCierre(ByVal fecha As Object) As Boolean
        Dim cierre As Object = New SentCierreStock.CierreStock().FechaCierre(EmpCodigo)
        Return cierre Is Nothing OrElse (IsDate(fecha) AndAlso CDate(fecha) > CDate(cierre))
    End Function

End Module
End Namespace
