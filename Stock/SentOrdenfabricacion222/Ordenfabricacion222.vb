Namespace SentOrdenfabricacion222
''' <summary>
''' The manufacturing order as the second order screen keeps it: the order of Ordenfabricacion with
''' a size curve (CURVA_TALLE, sizes TALLE1 to TALLE15), the quantity of each of its fifteen sizes,
''' five average fabric uses, fifteen fabric rows of a description and two values
''' (ORDENFABRICACIONTELA), and the proposals for production and for the shop: per colour (and
''' fabric, for production) the quantity of each size (ORDENFABRICACIONPROPUESTA; the grids' first
''' row, of size names, is not kept).
''' </summary>
Public Class Ordenfabricacion222
    Inherits SentOrdenfabricacion.Ordenfabricacion

    ''' <summary>
    ''' valores holds, in the screen's order: the fifteen size quantities, the production grid, the
    ''' shop grid, the curve's sizes, the five average uses, the fifteen fabric descriptions and the
    ''' thirty values of the fabric rows, two a row. Numbers come as the screen shows them.
    ''' </summary>
    Public Overloads Function Insertar(ByVal fecha As String, ByVal codRubro As Object, ByVal codLinea As Object, ByVal modelo As String, ByVal cantidad As String,
                                       ByVal observacion As String, ByVal codEmpresa As Long, ByVal numero As String, ByVal codCurvaTalle As Object,
                                       ByVal ParamArray valores() As Object) As Long
        Return Grabar(0, fecha, codRubro, codLinea, modelo, cantidad, observacion, codEmpresa, numero,
                      Sub(t, codigo)
                          Dim cantidades As String = "", promedios As String = ""
                          Dim parametros As New List(Of Object) From {"@CODIGO", codigo, "@CURVA", Sentencia.Nulo(codCurvaTalle)}
                          For i As Integer = 1 To 15
                              cantidades &= ", CANTIDAD" & i & " = @CANTIDAD" & i
                              parametros.AddRange({"@CANTIDAD" & i, Sentencia.Numero(valores(i - 1))})
                          Next
                          For i As Integer = 1 To 5
                              promedios &= ", PROMEDIO" & i & " = @PROMEDIO" & i
                              parametros.AddRange({"@PROMEDIO" & i, Val(valores(17 + i) & "")})
                          Next
                          t.Ejecutar("UPDATE ORDENFABRICACION SET CODCURVATALLE = @CURVA" & cantidades & promedios & " WHERE CODORDENFABRICACION = @CODIGO", parametros.ToArray())
                          For i As Integer = 0 To 14
                              Dim descripcion As String = (valores(23 + i) & "").Trim
                              If descripcion = "" Then Continue For
                              t.Ejecutar("INSERT INTO ORDENFABRICACIONTELA (CODORDENFABRICACION, LINEANUMERO, DESCRIPCION, VALOR1, VALOR2) VALUES (@CODIGO, @LINEA, @DESCRIPCION, @VALOR1, @VALOR2)",
                                         "@CODIGO", codigo, "@LINEA", i + 1, "@DESCRIPCION", descripcion,
                                         "@VALOR1", Sentencia.Numero(valores(38 + 2 * i)), "@VALOR2", Sentencia.Numero(valores(39 + 2 * i)))
                          Next
                          Propuesta(t, codigo, "PRODUCCION", TryCast(valores(15), DataTable))
                          Propuesta(t, codigo, "SHOP", TryCast(valores(16), DataTable))
                      End Sub)
    End Function

    ''' <summary>
    ''' The sizes of the curve (TALLE1 to TALLE15) as the screen's curve grid takes them.
    ''' </summary>
    Public Function DsRecorrerCodigoCurvaTalle(ByVal codCurvaTalle As Object) As DataTable
        Dim tallas As String = ""
        For i As Integer = 1 To 15
            tallas &= ", ISNULL(RTRIM(TALLE" & i & "), '') AS TALLE" & i
        Next
        Return Sentencia.Tabla("DetcurvaTalle", "SELECT 1 AS Lin" & tallas & " FROM CURVA_TALLE WHERE CODCURVATALLE = @CURVA", "@CURVA", Val(codCurvaTalle & ""))
    End Function

    ''' <summary>
    ''' The proposal rows with the quantity of garments of each (CANTIDADAJUSTE) and the last and
    ''' average costs of its fabric (COSTOULTIMO, COSTOPROMEDIO; 0 without fabric).
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo As Long) As DataTable
        Return Sentencia.Tabla("DETALLE", "SELECT P.TIPO, P.LINEANUMERO, P.CODTELA, RTRIM(P.COLOR) AS COLOR, P.CANTIDAD AS CANTIDADAJUSTE, " &
                               "ISNULL(PR.ULTIMOCOSTO, 0) AS COSTOULTIMO, ISNULL(PR.COSTOPP, 0) AS COSTOPROMEDIO FROM ORDENFABRICACIONPROPUESTA P " &
                               "LEFT JOIN PRODUCTOS PR ON PR.CODPRODUCTO = P.CODTELA WHERE P.CODORDENFABRICACION = @CODIGO ORDER BY P.TIPO, P.LINEANUMERO", "@CODIGO", codigo)
    End Function

    Private Sub Propuesta(ByVal t As Sentencia, ByVal codigo As Long, ByVal tipo As String, ByVal grilla As DataTable)
        If grilla Is Nothing Then Return
        Dim linea As Integer = 0
        For Each fila As DataRow In grilla.Rows
            If (fila("COLOR") & "") = "COLOR" Then Continue For
            linea += 1
            Dim columnas As String = "", marcas As String = ""
            Dim total As Decimal = 0
            Dim parametros As New List(Of Object) From {"@CODIGO", codigo, "@TIPO", tipo, "@LINEA", linea, "@COLOR", fila("COLOR") & "",
                                                       "@TELA", If(grilla.Columns.Contains("TAGTELA"), Sentencia.Nulo(fila("TAGTELA")), DBNull.Value)}
            For i As Integer = 1 To 15
                If Not grilla.Columns.Contains("TALLE" & i) Then Continue For
                Dim cantidad As Decimal = Sentencia.Numero(fila("TALLE" & i))
                columnas &= ", TALLE" & i : marcas &= ", @TALLE" & i
                parametros.AddRange({"@TALLE" & i, cantidad})
                total += cantidad
            Next
            parametros.AddRange({"@TOTAL", total})
            t.Ejecutar("INSERT INTO ORDENFABRICACIONPROPUESTA (CODORDENFABRICACION, TIPO, LINEANUMERO, COLOR, CODTELA, CANTIDAD" & columnas & ") " &
                       "VALUES (@CODIGO, @TIPO, @LINEA, @COLOR, @TELA, @TOTAL" & marcas & ")", parametros.ToArray())
        Next
    End Sub
End Class
End Namespace
