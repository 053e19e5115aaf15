Namespace SentOrdenfabricacion
''' <summary>
''' The manufacturing orders of garments (ORDENFABRICACION, lines in ORDENFABRICACIONDETALLE): the
''' order's number and date, the garment type (RUBRO), the fabric (LINEA), the model, the quantity
''' asked for and a remark, and per line the colour, size, description and the quantities asked for,
''' held and used. An order belongs to the company, not to a branch. Quantities come as the screen
''' shows them.
''' </summary>
Public Class Ordenfabricacion
    Public Function Insertar(ByVal fecha As String, ByVal codRubro As Object, ByVal codLinea As Object, ByVal modelo As String, ByVal cantidad As String, ByVal observacion As String,
                             ByVal codEmpresa As Long, ByVal numero As String, ByVal detalles As DataTable) As Long
        Return Grabar(0, fecha, codRubro, codLinea, modelo, cantidad, observacion, codEmpresa, numero, Sub(t, codigo) Lineas(t, codigo, detalles))
    End Function

    ''' <summary>
    ''' The lines are replaced by the screen's.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal fecha As String, ByVal codRubro As Object, ByVal codLinea As Object, ByVal modelo As String, ByVal cantidad As String,
                              ByVal observacion As String, ByVal codEmpresa As Long, ByVal numero As String, ByVal detalles As DataTable) As Boolean
        Return Grabar(codigo, fecha, codRubro, codLinea, modelo, cantidad, observacion, codEmpresa, numero, Sub(t, cod) Lineas(t, cod, detalles)) <> 0
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal codEmpresa As Long, ByVal codUsuario As Long) As Boolean
        Return Sentencia.Grabar(Sub(t)
                                    Dim orden As DataTable = t.Filas("SELECT RTRIM(NUMORDENFABRICACION) AS NUMERO, RTRIM(MODELO) AS MODELO FROM ORDENFABRICACION WHERE CODORDENFABRICACION = @CODIGO", "@CODIGO", codigo)
                                    t.Ejecutar("DELETE FROM ORDENFABRICACIONDETALLE WHERE CODORDENFABRICACION = @CODIGO DELETE FROM ORDENFABRICACIONTELA WHERE CODORDENFABRICACION = @CODIGO " &
                                               "DELETE FROM ORDENFABRICACIONPROPUESTA WHERE CODORDENFABRICACION = @CODIGO DELETE FROM ORDENFABRICACION WHERE CODORDENFABRICACION = @CODIGO", "@CODIGO", codigo)
                                    t.Auditar("Orden de Fabricacion", orden.Rows(0)("NUMERO") & "", "Modelo = " & orden.Rows(0)("MODELO"), SentTablas.Consulta.ELIMINAR, codUsuario, codEmpresa)
                                End Sub)
    End Function

    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        Return Sentencia.Tabla("CODIGO", "SELECT CODORDENFABRICACION FROM ORDENFABRICACION WHERE CODEMPRESA = @EMPRESA ORDER BY CODORDENFABRICACION", "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' An order has no branch, so the user's branch keeps every order of the company.
    ''' </summary>
    Public Function DsRecorrerCodigoSucursalPertenece(ByVal codEmpresa As Long, ByVal codSucursalPertenece As String) As DataTable
        Return DsRecorrerCodigo(codEmpresa)
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        Return Sentencia.Tabla("DESCRIPCION", "SELECT O.CODORDENFABRICACION, RTRIM(O.NUMORDENFABRICACION) AS NUMORDENFABRICACION, CONVERT(VARCHAR(10), O.FECHA, 103) AS FECHA, " &
            "O.CODRUBRO, ISNULL(RTRIM(R.NUMRUBRO), '') AS NUMRUBRO, ISNULL(RTRIM(R.DESRUBRO), '') AS DESRUBRO, O.CODLINEA, ISNULL(RTRIM(L.NUMLINEA), '') AS NUMLINEA, " &
            "ISNULL(RTRIM(L.DESLINEA), '') AS DESLINEA, RTRIM(O.MODELO) AS MODELO, O.CANTIDADSOLICITADA, ISNULL(RTRIM(O.OBSERVACION), '') AS OBSERVACION, " &
            "ISNULL(RTRIM(U.DESUSUARIO), '') AS USUARIO FROM ORDENFABRICACION O LEFT JOIN RUBRO R ON R.CODRUBRO = O.CODRUBRO LEFT JOIN LINEA L ON L.CODLINEA = O.CODLINEA " &
            "LEFT JOIN USUARIO U ON U.CODUSUARIO = O.CODUSUARIO WHERE O.CODORDENFABRICACION = @CODIGO", "@CODIGO", codigo)
    End Function

    Public Function ProductoDatos(ByVal codProducto As Long) As DataTable
        Return New SentAjustes.Ajustes().ProductoDatos(codProducto)
    End Function

    ''' <summary>
    ''' Adds the order (codigo 0) or changes it, with the lines that escribir writes, in one
    ''' transaction with its audit row: the order's code, or 0 on a failure. The user
    ''' is not given, so the audit row goes under user 0.
    ''' </summary>
    Friend Function Grabar(ByVal codigo As Long, ByVal fecha As String, ByVal codRubro As Object, ByVal codLinea As Object, ByVal modelo As String, ByVal cantidad As String,
                              ByVal observacion As String, ByVal codEmpresa As Long, ByVal numero As String, ByVal escribir As Action(Of Sentencia, Long)) As Long
        Dim nuevo As Boolean = codigo = 0
        Return Sentencia.Grabar(Function(t)
                                    Dim valores() As Object = {"@FECHA", fecha, "@RUBRO", Sentencia.Nulo(codRubro), "@LINEA", Sentencia.Nulo(codLinea), "@MODELO", modelo & "",
                                                               "@CANTIDAD", Val(cantidad), "@OBSERVACION", observacion & "", "@EMPRESA", codEmpresa, "@NUMERO", numero & ""}
                                    If nuevo Then
                                        codigo = CLng(t.Escalar("SELECT ISNULL(MAX(CODORDENFABRICACION), 0) + 1 FROM ORDENFABRICACION"))
                                        t.Ejecutar("INSERT INTO ORDENFABRICACION (CODORDENFABRICACION, NUMORDENFABRICACION, FECHA, CODRUBRO, CODLINEA, MODELO, CANTIDADSOLICITADA, OBSERVACION, CODEMPRESA, FECGRA) " &
                                                   "VALUES (@CODIGO, @NUMERO, @FECHA, @RUBRO, @LINEA, @MODELO, @CANTIDAD, @OBSERVACION, @EMPRESA, GETDATE())", valores.Concat({"@CODIGO", codigo}).ToArray())
                                    Else
                                        t.Ejecutar("UPDATE ORDENFABRICACION SET NUMORDENFABRICACION = @NUMERO, FECHA = @FECHA, CODRUBRO = @RUBRO, CODLINEA = @LINEA, MODELO = @MODELO, " &
                                                   "CANTIDADSOLICITADA = @CANTIDAD, OBSERVACION = @OBSERVACION, FECGRA = GETDATE() WHERE CODORDENFABRICACION = @CODIGO AND CODEMPRESA = @EMPRESA",
                                                   valores.Concat({"@CODIGO", codigo}).ToArray())
                                    End If
                                    escribir(t, codigo)
                                    t.Auditar("Orden de Fabricacion", numero, "Modelo = " & modelo & " Cantidad = " & cantidad & " Fecha = " & fecha,
                                              If(nuevo, SentTablas.Consulta.INSERTAR, SentTablas.Consulta.MODIFICAR), 0, codEmpresa)
                                    Return codigo
                                End Function, 0L)
    End Function

    Private Sub Lineas(ByVal t As Sentencia, ByVal codigo As Long, ByVal detalles As DataTable)
        t.Ejecutar("DELETE FROM ORDENFABRICACIONDETALLE WHERE CODORDENFABRICACION = @CODIGO", "@CODIGO", codigo)
        For i As Integer = 0 To detalles.Rows.Count - 1
            Dim fila As DataRow = detalles.Rows(i)
            t.Ejecutar("INSERT INTO ORDENFABRICACIONDETALLE (CODORDENFABRICACION, LINEANUMERO, NUMCOLOR, DESCRIPCION, CANTIDAD, ACTUAL, ACTUALU, UTILIZADOS, TALLE, DESCRIPCIONTALLE) " &
                       "VALUES (@CODIGO, @LINEA, @COLOR, @DESCRIPCION, @CANTIDAD, @ACTUAL, @ACTUALU, @UTILIZADOS, @TALLE, @DESTALLE)",
                       "@CODIGO", codigo, "@LINEA", i + 1, "@COLOR", fila("NUMCOLOR") & "", "@DESCRIPCION", fila("Descripcion") & "",
                       "@CANTIDAD", Sentencia.Numero(fila("Cantidad")), "@ACTUAL", Sentencia.Numero(fila("Actual")), "@ACTUALU", Sentencia.Numero(fila("Actualu")),
                       "@UTILIZADOS", Sentencia.Numero(fila("Utilizados")), "@TALLE", fila("Talle") & "", "@DESTALLE", fila("Descripciontalle") & "")
        Next
    End Sub
End Class
End Namespace
