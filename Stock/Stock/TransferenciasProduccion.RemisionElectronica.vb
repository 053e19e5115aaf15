Namespace Stock
Partial Public Class TransferenciasProduccion

    ''' <summary>The electronic remission's voucher type (TIPOCOMPROBANTE marked REMISION and ELECTRONICO), which the screen treats as the remission "75"; 0 when there is none.</summary>
    Private ReadOnly Property codremisionelectronico As Long
        Get
            Return CLng(funcion.Tabla_Parametros("SELECT ISNULL(MIN(CODCOMPROBANTE), 0) FROM TIPOCOMPROBANTE WHERE ISNULL(REMISION, 0) = 1 AND ISNULL(ELECTRONICO, 0) = 1 " &
                                                 "AND CODEMPRESA = @EMPRESA", "@EMPRESA", EmpCodigo).Rows(0)(0))
        End Get
    End Property

End Class
End Namespace
