Namespace Stock
Partial Public Class MDIStock2

    ''' <summary>
    ''' Consulta > Consulta Precios: the product search that Consulta Productos opens, with the same
    ''' columns; the product chosen is shown with its sale prices (PRECIO, through
    ''' SentVentas.Ventas.Producto_Precio), one line a price list and currency, each price with its
    ''' currency's decimals as the screens show them (none where MONEDA.DECIMALES is 0, else
    ''' CANDECIMALESIMPORTE).
    ''' </summary>
    Private Sub ConsultaPrecios(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String,
                                ByVal Titulo_Buscador As String, ByVal sentencia_where As String, ByVal group_by As String, ByVal having As String,
                                ByVal opCampo1 As String, ByVal opCampo1Text As String, ByVal opCampo2 As String, ByVal opCampo2Text As String, ByVal opCampo3 As String, ByVal opCampo3Text As String,
                                ByVal opCampo4 As String, ByVal opCampo4Text As String, ByVal PrimerasPalabras As String, ByVal opcion As Integer)
        Buscar_TablaF9(nombre_tabla, nombre_campo_descripcion, nombre_campo_codigo, nombre_campo_numcodigo, Titulo_Buscador, sentencia_where, group_by, having,
                       opCampo1, opCampo1Text, opCampo2, opCampo2Text, opCampo3, opCampo3Text, opCampo4, opCampo4Text, PrimerasPalabras, opcion)
        If Val(Campo_clave_tablas) = 0 Then Exit Sub
        Dim precios As DataSet = (New SentVentas.Ventas).Producto_Precio(CLng(Campo_clave_tablas), EmpCodigo, SucCodigo)
        Dim texto As String = Campo_numero_tablas & " - " & Campo_descripcion_tablas & vbNewLine
        If precios Is Nothing OrElse precios.Tables(0).Rows.Count = 0 Then
            texto &= vbNewLine & "El producto no tiene precio de venta"
        Else
            For Each fila As DataRow In precios.Tables(0).Rows
                Dim decimales As Integer = If(Val(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", fila("CODMONEDA"), EmpCodigo)) = 0, 0, CInt(Val(CANDECIMALESIMPORTE)))
                texto &= vbNewLine & sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", fila("CODLISTA"), EmpCodigo) & " (" &
                         sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", fila("CODMONEDA"), EmpCodigo) & "): " & FormatNumber(fila("PRECIOVENTA"), decimales)
            Next
        End If
        MsgBox(texto, MsgBoxStyle.Information, "Consulta Precios")
    End Sub

End Class
End Namespace
