Namespace Stock
Partial Module Principal

    ''' <summary>
    ''' The second printer of the machine's voucher (DETPC.IMPRESORA2), which the quote screens read beside
    ''' nomImpresora before they print.
    ''' </summary>
    Public nomImpresora2 As String

    ''' <summary>The quote of this code, printed on the printer given (Reportes.infPresupuestonuevo), as the quote screens print it.</summary>
    Public Sub ImprimirPresupuestoEn(ByVal impresora As String, ByVal codPresupuesto As Long, ByVal canDecimales As Integer)
        Dim reporte As New Reportes.infPresupuestonuevo
        reporte.SetDataSource(New SentInformes.Informes().ImpPresupuestos(New Funcion.Sistema().AppPath(False) & "/DsBalance.xsd", EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion,
                                                                          codPresupuesto, canDecimales, "NEL"))
        reporte.PrintOptions.PrinterName = impresora
        reporte.PrintToPrinter(1, False, 0, 0)
    End Sub

End Module
End Namespace
