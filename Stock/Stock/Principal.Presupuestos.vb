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

    ''' <summary>The company's transaction type and presence indicator of its sales (VENTASCONFIG), which the tinting screens save with the sale.</summary>
    Public ReadOnly Property CODTIPOTRANSACCION As String
        Get
            Return New Funcion.Funcion().Validar_Tabla("CODTIPOTRANSACCION", "VENTASCONFIG", "CODCONFIG", 1, EmpCodigo)
        End Get
    End Property

    Public ReadOnly Property CODINDICADORPRESENCIA As String
        Get
            Return New Funcion.Funcion().Validar_Tabla("CODINDICADORPRESENCIA", "VENTASCONFIG", "CODCONFIG", 1, EmpCodigo)
        End Get
    End Property

End Module
End Namespace
