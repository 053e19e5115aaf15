Imports System.Data.SqlClient

Namespace SentProducto
''' <summary>
''' The racks of the branches: each place (zone, line, module, level and spot) is a row of
''' UBICACIONESTADO with its state (0 free, 1 holding a product), and the product it holds is a row
''' of UBICACIONPRODUCTO at the same place.
''' </summary>
Partial Public Class Producto
    ''' <summary>
    ''' The branches that have racks (CODSUCURSAL).
    ''' </summary>
    Public Function DsRecorrerCodigoUbi(ByVal codEmpresa As Long) As DataTable
        Return Sentencia.Tabla("CODIGO", "SELECT DISTINCT CODSUCURSAL FROM UBICACIONESTADO WHERE CODEMPRESA = @EMPRESA ORDER BY CODSUCURSAL", "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' The branches whose racks can take products: those that have racks.
    ''' </summary>
    Public Function DsRecorrerCodigoUbiProducto(ByVal codEmpresa As Long) As DataTable
        Return DsRecorrerCodigoUbi(codEmpresa)
    End Function

    Public Function DsRecorrerDescripcionUbi(ByVal codSucursal As Long, ByVal codEmpresa As Long) As DataTable
        Return Sentencia.Tabla("DESCRIPCION", "SELECT CODSUCURSAL, RTRIM(NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(DESSUCURSAL) AS DESSUCURSAL FROM SUCURSAL " &
                               "WHERE CODSUCURSAL = @SUCURSAL AND CODEMPRESA = @EMPRESA", "@SUCURSAL", codSucursal, "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' The branch's racks for the grid (table RESULTADO), with the product each holds ("" when free).
    ''' The decimals of the amounts are not used: a rack has no amount.
    ''' </summary>
    Public Function CargarUbicacion(ByVal codSucursal As Long, ByVal canDecimales As Integer, ByVal codEmpresa As Long) As DataTable
        Return Racks(codSucursal, codEmpresa, "")
    End Function

    ''' <summary>
    ''' As CargarUbicacion, with OCUPADO ("SI" or "NO") for each rack.
    ''' </summary>
    Public Function CargarUbicacionProducto(ByVal codSucursal As Long, ByVal canDecimales As Integer, ByVal codEmpresa As Long) As DataTable
        Return Racks(codSucursal, codEmpresa, ", CASE WHEN ISNULL(UE.ESTADO, 0) = 1 THEN 'SI' ELSE 'NO' END AS OCUPADO")
    End Function

    ''' <summary>
    ''' Whether the branch has a rack at the place.
    ''' </summary>
    Public Function ExisteDetalleUbicacion(ByVal zona As String, ByVal linea As String, ByVal modulo As String, ByVal nivel As String, ByVal lugar As String,
                                           ByVal codSucursal As Object, ByVal codEmpresa As Long) As Boolean
        Return CInt(SentTablas.Consulta.Valor("SELECT COUNT(*) FROM UBICACIONESTADO WHERE " & Lugar_ & " AND CODEMPRESA = @EMPRESA",
                                              Sitio(zona, linea, modulo, nivel, lugar, codSucursal, "@EMPRESA", codEmpresa))) > 0
    End Function

    Public Function InsertarUbicacion(ByVal zona As String, ByVal linea As String, ByVal modulo As String, ByVal nivel As String, ByVal lugar As String, ByVal estado As Integer,
                                      ByVal codSucursal As Object, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Sentencia.Grabar(Sub(t)
                                    NuevoRack(t, zona, linea, modulo, nivel, lugar, estado, codSucursal, codUsuario, codEmpresa)
                                    t.Auditar("Ubicacion", Descripcion(zona, linea, modulo, nivel, lugar), "Sucursal = " & codSucursal, SentTablas.Consulta.INSERTAR, codUsuario, codEmpresa)
                                End Sub)
    End Function

    ''' <summary>
    ''' The rack, with any empty product row of its place; the screen refuses a rack that holds a
    ''' product.
    ''' </summary>
    Public Function EliminarUbicacion(ByVal zona As String, ByVal linea As String, ByVal modulo As String, ByVal nivel As String, ByVal lugar As String, ByVal codUbicacion As Object,
                                      ByVal codSucursal As Object, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return SentTablas.Consulta.Grabar("Ubicacion", Descripcion(zona, linea, modulo, nivel, lugar), "Sucursal = " & codSucursal, SentTablas.Consulta.ELIMINAR, codUsuario, codEmpresa,
                                          "DELETE FROM UBICACIONPRODUCTO WHERE CODUBICACION = @UBICACION DELETE FROM UBICACIONESTADO WHERE CODUBICACION = @UBICACION",
                                          "@UBICACION", Val(codUbicacion & ""))
    End Function

    ''' <summary>
    ''' A product at a place of the branch that has no rack yet: the rack is made, holding it.
    ''' </summary>
    Public Function InsertarUbicacionProducto(ByVal zona As String, ByVal linea As String, ByVal modulo As String, ByVal nivel As String, ByVal lugar As String, ByVal codProducto As Object,
                                              ByVal estado As Integer, ByVal codSucursal As Object, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Sentencia.Grabar(Sub(t)
                                    Dim codigo As Long = NuevoRack(t, zona, linea, modulo, nivel, lugar, estado, codSucursal, codUsuario, codEmpresa)
                                    Ocupar(t, codigo, zona, linea, modulo, nivel, lugar, codProducto, codSucursal, codUsuario, codEmpresa)
                                    t.Auditar("Ubicacion de Producto", Descripcion(zona, linea, modulo, nivel, lugar), "Producto = " & codProducto, SentTablas.Consulta.INSERTAR, codUsuario, codEmpresa)
                                End Sub)
    End Function

    ''' <summary>
    ''' The product that the rack at the place holds; product 0 leaves it free.
    ''' </summary>
    Public Function ModificarUbicacionProducto(ByVal zona As String, ByVal linea As String, ByVal modulo As String, ByVal nivel As String, ByVal lugar As String, ByVal codProducto As Object,
                                               ByVal codSucursal As Object, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Sentencia.Grabar(Function(t)
                                    Dim codigo As Object = t.Escalar("SELECT CODUBICACION FROM UBICACIONESTADO WHERE " & Lugar_, Sitio(zona, linea, modulo, nivel, lugar, codSucursal))
                                    If codigo Is Nothing Then Return False
                                    Ocupar(t, CLng(codigo), zona, linea, modulo, nivel, lugar, codProducto, codSucursal, codUsuario, codEmpresa)
                                    t.Auditar("Ubicacion de Producto", Descripcion(zona, linea, modulo, nivel, lugar), "Producto = " & codProducto, SentTablas.Consulta.MODIFICAR, codUsuario, codEmpresa)
                                    Return True
                                End Function, False)
    End Function

    ''' <summary>
    ''' Takes the product off the rack, which becomes free.
    ''' </summary>
    Public Function EliminarUbicacionProducto(ByVal zona As String, ByVal linea As String, ByVal modulo As String, ByVal nivel As String, ByVal lugar As String, ByVal codProducto As Object,
                                              ByVal codUbicacion As Object, ByVal codSucursal As Object, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return SentTablas.Consulta.Grabar("Ubicacion de Producto", Descripcion(zona, linea, modulo, nivel, lugar), "Producto = " & codProducto, SentTablas.Consulta.ELIMINAR, codUsuario, codEmpresa,
                                          "DELETE FROM UBICACIONPRODUCTO WHERE CODUBICACION = @UBICACION UPDATE UBICACIONESTADO SET ESTADO = 0, FECGRA = GETDATE() WHERE CODUBICACION = @UBICACION",
                                          "@UBICACION", Val(codUbicacion & ""))
    End Function

    Private Const Lugar_ As String = "CODSUCURSAL = @SUCURSAL AND ZONA = @ZONA AND LINEA = @LINEA AND MODULO = @MODULO AND NIVEL = @NIVEL AND LUGAR = @LUGAR"

    Private Function Racks(ByVal codSucursal As Long, ByVal codEmpresa As Long, ByVal ocupado As String) As DataTable
        Return Sentencia.Tabla("RESULTADO", "SELECT UE.CODUBICACION, UE.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, ISNULL(RTRIM(P.CODIGOBARRA), '') AS CODIGOBARRA, " &
                               "ISNULL(RTRIM(P.DESPRODUCTO), '') AS DESPRODUCTO, RTRIM(UE.ZONA) AS ZONA, RTRIM(UE.LINEA) AS LINEA, RTRIM(UE.MODULO) AS MODULO, RTRIM(UE.NIVEL) AS NIVEL, " &
                               "RTRIM(UE.LUGAR) AS LUGAR" & ocupado & " FROM UBICACIONESTADO UE INNER JOIN SUCURSAL S ON S.CODSUCURSAL = UE.CODSUCURSAL " &
                               "LEFT JOIN UBICACIONPRODUCTO UP ON UP.CODUBICACION = UE.CODUBICACION LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = UP.CODPRODUCTO " &
                               "WHERE UE.CODSUCURSAL = @SUCURSAL AND UE.CODEMPRESA = @EMPRESA ORDER BY UE.ZONA, UE.LINEA, UE.MODULO, UE.NIVEL, UE.LUGAR",
                               "@SUCURSAL", codSucursal, "@EMPRESA", codEmpresa)
    End Function

    Private Function NuevoRack(ByVal t As Sentencia, ByVal zona As String, ByVal linea As String, ByVal modulo As String, ByVal nivel As String, ByVal lugar As String, ByVal estado As Integer,
                               ByVal codSucursal As Object, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Long
        Dim codigo As Long = CLng(t.Escalar("SELECT ISNULL(MAX(CODUBICACION), 0) + 1 FROM UBICACIONESTADO"))
        t.Ejecutar("INSERT INTO UBICACIONESTADO (CODUBICACION, CODSUCURSAL, ZONA, LINEA, MODULO, NIVEL, LUGAR, ESTADO, CODEMPRESA, CODUSUARIO, FECGRA) " &
                   "VALUES (@CODIGO, @SUCURSAL, @ZONA, @LINEA, @MODULO, @NIVEL, @LUGAR, @ESTADO, @EMPRESA, @USUARIO, GETDATE())",
                   Sitio(zona, linea, modulo, nivel, lugar, codSucursal, "@CODIGO", codigo, "@ESTADO", estado, "@EMPRESA", codEmpresa, "@USUARIO", codUsuario))
        Return codigo
    End Function

    Private Sub Ocupar(ByVal t As Sentencia, ByVal codigo As Long, ByVal zona As String, ByVal linea As String, ByVal modulo As String, ByVal nivel As String, ByVal lugar As String,
                       ByVal codProducto As Object, ByVal codSucursal As Object, ByVal codUsuario As Long, ByVal codEmpresa As Long)
        Dim producto As Double = Val(codProducto & "")
        t.Ejecutar("DELETE FROM UBICACIONPRODUCTO WHERE CODUBICACION = @CODIGO UPDATE UBICACIONESTADO SET ESTADO = @ESTADO, FECGRA = GETDATE() WHERE CODUBICACION = @CODIGO",
                   "@CODIGO", codigo, "@ESTADO", If(producto = 0, 0, 1))
        If producto = 0 Then Return
        t.Ejecutar("INSERT INTO UBICACIONPRODUCTO (CODUBICACION, CODPRODUCTO, CODSUCURSAL, ZONA, LINEA, MODULO, NIVEL, LUGAR, CODEMPRESA, CODUSUARIO, FECGRA) " &
                   "VALUES (@CODIGO, @PRODUCTO, @SUCURSAL, @ZONA, @LINEA, @MODULO, @NIVEL, @LUGAR, @EMPRESA, @USUARIO, GETDATE())",
                   Sitio(zona, linea, modulo, nivel, lugar, codSucursal, "@CODIGO", codigo, "@PRODUCTO", producto, "@EMPRESA", codEmpresa, "@USUARIO", codUsuario))
    End Sub

    Private Function Sitio(ByVal zona As String, ByVal linea As String, ByVal modulo As String, ByVal nivel As String, ByVal lugar As String, ByVal codSucursal As Object,
                           ByVal ParamArray otros() As Object) As Object()
        Return New Object() {"@SUCURSAL", Val(codSucursal & ""), "@ZONA", (zona & "").Trim, "@LINEA", (linea & "").Trim, "@MODULO", (modulo & "").Trim,
                             "@NIVEL", (nivel & "").Trim, "@LUGAR", (lugar & "").Trim}.Concat(otros).ToArray()
    End Function

    Private Function Descripcion(ByVal zona As String, ByVal linea As String, ByVal modulo As String, ByVal nivel As String, ByVal lugar As String) As String
        Return "Zona " & zona & " Linea " & linea & " Modulo " & modulo & " Nivel " & nivel & " Lugar " & lugar
    End Function
End Class
End Namespace
