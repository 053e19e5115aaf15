Namespace SentProducto
Partial Public Class Producto

    ''' <summary>
    ''' The change that the Producto screen saves: the columns that it shows, with the same values
    ''' as Insertar takes; the other columns of the product (its category, brand, weights...) stay.
    ''' The image is a file's path: none keeps the one it has.
    ''' </summary>
    Public Function ModificarFicha(ByVal codigo As Long, ByVal codRubro As Object, ByVal codFamilia As Object, ByVal codLinea As Object, ByVal numColor As String, ByVal colCodEmpresa As Object,
                                   ByVal numTalle As String, ByVal talCodEmpresa As Object, ByVal codIva As Object, ByVal codMedida As Object, ByVal codMoneda As Object,
                                   ByVal codEstadoProducto As Object, ByVal cuentaMercaderia As Object, ByVal cuentaVenta As Object, ByVal cuentaCosto As Object, ByVal codDescuento As Object,
                                   ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal desProducto As String, ByVal codigoBarra As String, ByVal costoAnterior As String,
                                   ByVal stockMinimo As String, ByVal stockMaximo As String, ByVal fechaIngreso As String, ByVal codigoOriginal As String, ByVal productoActivo As Object,
                                   ByVal ultimoCosto As String, ByVal porcenComi As String, ByVal imagen As String, ByVal codProveedor As Object, ByVal ordenListaPrecio As Object,
                                   ByVal codProcedencia As Object, ByVal modificaPrecioNC As Integer) As Boolean
        Dim valores As New Dictionary(Of String, Object) From {
            {"CODRUBRO", Sentencia.Nulo(codRubro)}, {"CODFAMILIA", Sentencia.Nulo(codFamilia)}, {"CODLINEA", Sentencia.Nulo(codLinea)}, {"NUMCOLOR", Sentencia.Texto(numColor)},
            {"COL_CODEMPRESA", If(Sentencia.Texto(numColor) Is DBNull.Value, DBNull.Value, Sentencia.Nulo(colCodEmpresa))}, {"NUMTALLE", Sentencia.Texto(numTalle)},
            {"TAL_CODEMPRESA", If(Sentencia.Texto(numTalle) Is DBNull.Value, DBNull.Value, Sentencia.Nulo(talCodEmpresa))}, {"CODIVA", Sentencia.Nulo(codIva)}, {"CODMEDIDA", Sentencia.Nulo(codMedida)},
            {"CODMONEDA", Sentencia.Nulo(codMoneda)}, {"CODESTADOPRODUCTO", Sentencia.Nulo(codEstadoProducto)}, {"CUENTAMERCADERIA", Sentencia.Nulo(cuentaMercaderia)},
            {"CUENTAVENTA", Sentencia.Nulo(cuentaVenta)}, {"CUENTACOSTO", Sentencia.Nulo(cuentaCosto)}, {"CODDESCUENTO", Sentencia.Nulo(codDescuento)},
            {"DESPRODUCTO", desProducto & ""}, {"CODIGOBARRA", codigoBarra & ""}, {"COSTOANTERIOR", Val(costoAnterior)}, {"STOCKMINIMO", Val(stockMinimo)},
            {"STOCKMAXIMO", Val(stockMaximo)}, {"FECHAINGRESO", Sentencia.Texto(fechaIngreso)}, {"CODIGOORIGINAL", codigoOriginal & ""}, {"PRODUCTOACTIVO", If(Val(productoActivo & "") = 0, 0, 1)},
            {"ULTIMOCOSTO", Val(ultimoCosto)}, {"PORCENCOMI", Val(porcenComi)}, {"CODPROVEEDOR", Sentencia.Nulo(codProveedor)},
            {"ORDPRE", Val(ordenListaPrecio & "")}, {"CODPROCEDENCIA", Sentencia.Nulo(codProcedencia)}, {"MODIFICAPRECIONC", modificaPrecioNC}}
        If imagen IsNot Nothing AndAlso imagen.Trim <> "" Then valores.Add("IMAGEN", Archivo(imagen))
        Dim parametros As New List(Of Object) From {"@CODIGO", codigo, "@EMPRESA", codEmpresa, "@USUARIO", codUsuario}
        For Each valor In valores
            parametros.AddRange({"@" & valor.Key, valor.Value})
        Next
        Try
            Using t As New Sentencia
                t.Ejecutar("UPDATE PRODUCTOS SET CODUSUARIO = @USUARIO, FECGRA = GETDATE(), " & String.Join(", ", valores.Keys.Select(Function(c) c & " = @" & c)) &
                           " WHERE CODPRODUCTO = @CODIGO AND CODEMPRESA = @EMPRESA", parametros.ToArray())
                t.Auditar("Producto", "Codigo de Barra = " & codigoBarra & " Codigo Original = " & codigoOriginal, "Descripcion = " & desProducto,
                          SentTablas.Consulta.MODIFICAR, codUsuario, codEmpresa)
                t.Confirmar()
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
End Namespace
