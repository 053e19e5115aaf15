Namespace Stock
''' <summary>
''' What this copy of the purchase screen calls and its files lack, as its built copy
''' ComprasImportacion holds it: the bindings cleared, the buttons' two states (Pantallas), the
''' screen and the lines emptied, and the decimals of the purchase's, the rates' and the product's
''' currency.
''' </summary>
Partial Public Class CompraCOPIAFennobex

    Private Sub LimpiarDatabinds()
        SinEnlaces(Me, False)
    End Sub

    Private Sub LimpiarDatabindsMoneda()
        SinEnlaces(Me, True)
    End Sub

    Private Sub HabilitarBotones()
        Botones(Me, True)
    End Sub

    Private Sub DeshabilitarBotones()
        Botones(Me, False)
    End Sub

    Private Sub limpiar()
        VaciarCompra(Me)
        limpiarDetalle()
        limpiardetallepago()
        LimpiarOrdenCompra()
        LimpiarGastoCompra()
        LimpiarPorcentajePrecio()
    End Sub

    Private Sub limpiarDetalle()
        agregarNuevoDetalle()
        detCompra.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
    End Sub

    Private Sub decimalmoneda()
        candecimales = DecimalesMoneda("NUMMONEDA", TextBox6.Text, Me, "TxtMoneda4", "TxtMoneda5", "TxtMoneda6", "TxtMoneda7", "TxtMoneda8", "TxtMoneda9", "TxtMoneda10",
                                       "TxtMoneda11", "TxtMoneda12", "TxtMoneda13", "TxtMoneda14")
        decimales = If(candecimales = 0, 0, 1)
    End Sub

    Private Sub DecimalCotizacion()
        DecimalesCotizacion(TxtMoneda1, TxtMoneda2, TxtMoneda18, TxtMoneda19)
    End Sub

    Private Sub DecimalCotizacionProducto()
        DecimalesMoneda("CODMONEDA", TextBox10.Tag, Me, "TxtMoneda15")
    End Sub

    ''' <summary>The purchase, its instalments, orders, expenses and percentages, which this copy reads unqualified, as its SentCompras.Compras reads them.</summary>
    Private Function DsRecorrerDescripcion(ByVal codigo As Long, ByVal empresa As Long) As DataTable
        Return sentCompras.DsRecorrerDescripcion(codigo, empresa)
    End Function

    Private Function drfacpag(ByVal codigo As Long) As SqlClient.SqlDataReader
        Return sentCompras.drfacpag(codigo)
    End Function

    Private Function drOrdenCompra(ByVal codigo As Long) As SqlClient.SqlDataReader
        Return sentCompras.drOrdenCompra(codigo)
    End Function

    Private Function drGastoCompra(ByVal codigo As Long) As SqlClient.SqlDataReader
        Return sentCompras.drGastoCompra(codigo)
    End Function

    Private Function drPorcentajePrecio(ByVal codigo As Long) As SqlClient.SqlDataReader
        Return sentCompras.drPorcentajePrecio(codigo)
    End Function

End Class
End Namespace
