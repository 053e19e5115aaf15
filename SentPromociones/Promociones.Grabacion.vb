''' <summary>
''' The promotions of a product (CODPRODUCTO) or of a subcategory (CODSUBCATEGORIA) as the
''' Promociones screen saves them: between two dates, for a branch, a customer type and a price
''' list, from a quantity (CANTIDADPRO) on, with a bonus (CANTIDADBON) or a discount.
''' </summary>
Partial Public Class Promociones

    Public Function Insertar(ByVal codEmpresa As Long, ByVal codigo As Object, ByVal codMoneda As Object, ByVal importe As Object, ByVal codUsuario As Long, ByVal fechaDesde As String,
                             ByVal fechaHasta As String, ByVal codProductoRef As Object, ByVal cantidadPro As Object, ByVal cantidadBon As Object, ByVal porcentajeDescuento As Object,
                             ByVal codSucursal As Object, ByVal cantidadLimite As Object, ByVal codSubCategoriaRef As Object, ByVal codTipoCliente As Object, ByVal codLista As Object) As Boolean
        Return Grabar("CODPRODUCTO", 0, codEmpresa, codigo, codMoneda, importe, codUsuario, fechaDesde, fechaHasta, codProductoRef, cantidadPro, cantidadBon, porcentajeDescuento,
                      codSucursal, cantidadLimite, codSubCategoriaRef, codTipoCliente, codLista)
    End Function

    Public Function Insertar_subCat(ByVal codEmpresa As Long, ByVal codigo As Object, ByVal codMoneda As Object, ByVal importe As Object, ByVal codUsuario As Long, ByVal fechaDesde As String,
                                    ByVal fechaHasta As String, ByVal codProductoRef As Object, ByVal cantidadPro As Object, ByVal cantidadBon As Object, ByVal porcentajeDescuento As Object,
                                    ByVal codSucursal As Object, ByVal cantidadLimite As Object, ByVal codSubCategoriaRef As Object, ByVal codTipoCliente As Object, ByVal codLista As Object) As Boolean
        Return Grabar("CODSUBCATEGORIA", 0, codEmpresa, codigo, codMoneda, importe, codUsuario, fechaDesde, fechaHasta, codProductoRef, cantidadPro, cantidadBon, porcentajeDescuento,
                      codSucursal, cantidadLimite, codSubCategoriaRef, codTipoCliente, codLista)
    End Function

    Public Function Modificar(ByVal codPromocion As Long, ByVal codEmpresa As Long, ByVal codigo As Object, ByVal codMoneda As Object, ByVal importe As Object, ByVal codUsuario As Long,
                              ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal codProductoRef As Object, ByVal cantidadPro As Object, ByVal cantidadBon As Object,
                              ByVal porcentajeDescuento As Object, ByVal codSucursal As Object, ByVal cantidadLimite As Object, ByVal codSubCategoriaRef As Object,
                              ByVal codTipoCliente As Object, ByVal codLista As Object) As Boolean
        Return Grabar("CODPRODUCTO", codPromocion, codEmpresa, codigo, codMoneda, importe, codUsuario, fechaDesde, fechaHasta, codProductoRef, cantidadPro, cantidadBon,
                      porcentajeDescuento, codSucursal, cantidadLimite, codSubCategoriaRef, codTipoCliente, codLista)
    End Function

    Public Function Modificar_SubCat(ByVal codPromocion As Long, ByVal codEmpresa As Long, ByVal codigo As Object, ByVal codMoneda As Object, ByVal importe As Object, ByVal codUsuario As Long,
                                     ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal codProductoRef As Object, ByVal cantidadPro As Object, ByVal cantidadBon As Object,
                                     ByVal porcentajeDescuento As Object, ByVal codSucursal As Object, ByVal cantidadLimite As Object, ByVal codSubCategoriaRef As Object,
                                     ByVal codTipoCliente As Object, ByVal codLista As Object) As Boolean
        Return Grabar("CODSUBCATEGORIA", codPromocion, codEmpresa, codigo, codMoneda, importe, codUsuario, fechaDesde, fechaHasta, codProductoRef, cantidadPro, cantidadBon,
                      porcentajeDescuento, codSucursal, cantidadLimite, codSubCategoriaRef, codTipoCliente, codLista)
    End Function

    ''' <summary>The promotion of that code goes (the screen's row).</summary>
    Public Function EliminarPROMOCIONES(ByVal codPromocion As Long, ByVal codigo As Object, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal codEmpresa As Long,
                                        ByVal codUsuario As Long, ByVal tipoPromo As Object) As Boolean
        Return sentfuncion.EjecutarAuditado("DELETE FROM PROMOCIONES WHERE CODPROMOCION = @CODIGO AND CODEMPRESA = @EMPRESA", "PROMOCIONES", CStr(codPromocion),
                                            fechaDesde & " - " & fechaHasta, 0, 0, 1, codUsuario, codEmpresa, "@CODIGO", codPromocion, "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>Every promotion of the product goes.</summary>
    Public Function EliminarTodo(ByVal codProducto As Long, ByVal codEmpresa As Long, ByVal codUsuario As Long) As Boolean
        Return sentfuncion.EjecutarAuditado("DELETE FROM PROMOCIONES WHERE CODPRODUCTO = @CODIGO AND CODEMPRESA = @EMPRESA", "PROMOCIONES", CStr(codProducto), "", 0, 0, 1,
                                            codUsuario, codEmpresa, "@CODIGO", codProducto, "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>A new promotion (codPromocion 0, under the next code) or the change of one, on the product or the subcategory (campo).</summary>
    Private Function Grabar(ByVal campo As String, ByVal codPromocion As Long, ByVal codEmpresa As Long, ByVal codigo As Object, ByVal codMoneda As Object, ByVal importe As Object,
                            ByVal codUsuario As Long, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal codProductoRef As Object, ByVal cantidadPro As Object,
                            ByVal cantidadBon As Object, ByVal porcentajeDescuento As Object, ByVal codSucursal As Object, ByVal cantidadLimite As Object,
                            ByVal codSubCategoriaRef As Object, ByVal codTipoCliente As Object, ByVal codLista As Object) As Boolean
        Dim nuevo As Boolean = codPromocion = 0
        If nuevo Then codPromocion = CLng(sentfuncion.Tabla_Parametros("SELECT ISNULL(MAX(CODPROMOCION), 0) + 1 FROM PROMOCIONES").Rows(0)(0))
        Dim consulta As String = If(nuevo,
            "INSERT INTO PROMOCIONES (CODPROMOCION, " & campo & ", CODMONEDA, IMPORTE, FECHADESDE, FECHAHASTA, CODPRODUCTOREF, CANTIDADPRO, CANTIDADBON, PORCENTAJEDESCUENTO, " &
            "CODSUCURSAL, CANTIDADLIMITE, CODSUBCATEGORIAREF, CODTIPOCLIENTE, CODLISTA, CODUSUARIO, CODEMPRESA, FECGRA) VALUES (@CODIGO, @OBJETO, @MONEDA, @IMPORTE, @DESDE, " &
            "@HASTA, @PRODUCTOREF, @CANTIDADPRO, @CANTIDADBON, @PORCENTAJE, @SUCURSAL, @LIMITE, @SUBCATEGORIAREF, @TIPOCLIENTE, @LISTA, @USUARIO, @EMPRESA, GETDATE())",
            "UPDATE PROMOCIONES SET " & campo & " = @OBJETO, CODMONEDA = @MONEDA, IMPORTE = @IMPORTE, FECHADESDE = @DESDE, FECHAHASTA = @HASTA, CODPRODUCTOREF = @PRODUCTOREF, " &
            "CANTIDADPRO = @CANTIDADPRO, CANTIDADBON = @CANTIDADBON, PORCENTAJEDESCUENTO = @PORCENTAJE, CODSUCURSAL = @SUCURSAL, CANTIDADLIMITE = @LIMITE, " &
            "CODSUBCATEGORIAREF = @SUBCATEGORIAREF, CODTIPOCLIENTE = @TIPOCLIENTE, CODLISTA = @LISTA, CODUSUARIO = @USUARIO, FECGRA = GETDATE() " &
            "WHERE CODPROMOCION = @CODIGO AND CODEMPRESA = @EMPRESA")
        Return sentfuncion.EjecutarAuditado(consulta, "PROMOCIONES", CStr(codPromocion), fechaDesde & " - " & fechaHasta, CByte(If(nuevo, 1, 0)), CByte(If(nuevo, 0, 1)), 0,
                                            codUsuario, codEmpresa, "@CODIGO", codPromocion, "@OBJETO", Val(codigo & ""), "@MONEDA", Val(codMoneda & ""),
                                            "@IMPORTE", CDec(Val(importe & "")), "@DESDE", CDate(fechaDesde), "@HASTA", CDate(fechaHasta), "@PRODUCTOREF", Val(codProductoRef & ""),
                                            "@CANTIDADPRO", CDec(Val(cantidadPro & "")), "@CANTIDADBON", CDec(Val(cantidadBon & "")),
                                            "@PORCENTAJE", CDec(Val(porcentajeDescuento & "")), "@SUCURSAL", Val(codSucursal & ""), "@LIMITE", CDec(Val(cantidadLimite & "")),
                                            "@SUBCATEGORIAREF", Val(codSubCategoriaRef & ""), "@TIPOCLIENTE", Val(codTipoCliente & ""), "@LISTA", Val(codLista & ""),
                                            "@USUARIO", codUsuario, "@EMPRESA", codEmpresa)
    End Function

End Class
