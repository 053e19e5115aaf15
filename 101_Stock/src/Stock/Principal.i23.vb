Namespace Stock
Partial Module Principal

    ''' <summary>
    ''' The kitchen's printer, where the table screens (MesaDetalle, MesaDetalleRapida) print what a
    ''' table ordered: the ImpresoraRemota key of ElriVo.xml; empty, none (the screens don't print).
    ''' </summary>
    Public nombreImpresoraRemota As String = ""

End Module
End Namespace
