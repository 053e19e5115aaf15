Namespace sentTipoListaPrecio
''' <summary>
''' The price lists (TIPOLISTA) that each collector may sell with (COBRADORTIPOLISTA), as the
''' point-of-sale screen VentasPDVnuevo checks them when a list is chosen.
''' </summary>
Public Class TipoListaPrecio

    ''' <summary>True when the list is one of the collector's (a COBRADORTIPOLISTA row for both).</summary>
    Public Function ListaDisponiblePorCobrador(ByVal codCobrador As Long, ByVal codLista As Integer) As Boolean
        Return New Funcion.Funcion().Tabla_Parametros("SELECT 1 FROM COBRADORTIPOLISTA WHERE CODCOBRADOR = @COBRADOR AND CODLISTA = @LISTA",
                                                      "@COBRADOR", codCobrador, "@LISTA", codLista).Rows.Count > 0
    End Function

End Class
End Namespace
