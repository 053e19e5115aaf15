Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' The shared lookups and the audit rows, called as the data classes and the screens call them,
''' on the SQL Server stand-in with the seed's company 1, branch 1 and user 1 (ADMIN, level 1).
''' </summary>
<CollectionDefinition("Funcion")>
Public Class FuncionCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

<Collection("Funcion")>
Public Class FuncionTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
    End Sub

    Private Function Ejecutar(ByVal sql As String) As Object
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Return New SqlCommand(sql, cnn).ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub LasBusquedasDelAcceso_DevuelvenCodigoYDescripcion()
        Dim funcion As New Funcion.Funcion
        Assert.Equal(1L, funcion.Validar_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", "ADMIN", "1"))
        Assert.Equal("admin", funcion.Descripcion_Tabla("PASSUSUARIO", "USUARIO", "CODUSUARIO", "1", 1))
        Assert.Equal(0L, funcion.Validar_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", "NADIE", "1"))
        Assert.Equal("0", funcion.Descripcion_Tabla("PASSUSUARIO", "USUARIO", "CODUSUARIO", "1", 2))
    End Sub

    <Fact>
    Public Sub LaCondicionEnElCampo_DejaFueraElRestoDelFiltro()
        Dim funcion As New Funcion.Funcion
        Assert.Equal("CASA CENTRAL", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL = 1 ---", "", 1, True))
    End Sub

    <Fact>
    Public Sub Maximo_DaElMayorYCeroEnUnaTablaVacia()
        Dim funcion As New Funcion.Funcion
        Assert.Equal(1L, funcion.Maximo("CODUSUARIO", "USUARIO"))
        Assert.Equal(0L, funcion.Maximo("CODCONTROLADOR", "CONTROLADOR"))
        Dim ser As New BD.ABD
        Dim cnn = ser.Abrir()
        Try
            Assert.Equal(2L, funcion.MaximoMas1("CODUSUARIO", "USUARIO", cnn))
        Finally
            ser.Cerrar(cnn)
        End Try
    End Sub

    <Fact>
    Public Sub ElMenu_EntraSoloConPermisoDeConsulta()
        Ejecutar("INSERT INTO MODULOS (CODMODULO, CODSISTEMAS, CODEMPRESA, DESMODULO, USUARIO) VALUES (11, 1, 1, 'Cliente', 1)")
        Ejecutar("INSERT INTO MODULOS (CODMODULO, CODSISTEMAS, CODEMPRESA, DESMODULO, USUARIO) VALUES (12, 1, 1, 'Anular Venta', 1)")
        Ejecutar("INSERT INTO MODULOS (CODMODULO, CODSISTEMAS, CODEMPRESA, DESMODULO, USUARIO) VALUES (13, 1, 1, 'Rango de Comprobantes', 1)")
        Ejecutar("INSERT INTO MODULOUSUARIO (CODUSUARIO, CODEMPRESA, CODMODULO, [SELECT], [INSERT], [UPDATE], [DELETE], [PRINT], VENCIDAS, LIMITECREDITO, [DESC], ANULAR) VALUES (1, 1, 11, 1, 1, 0, 0, 0, 0, 0, 0, 0)")
        Ejecutar("INSERT INTO MODULOUSUARIO (CODUSUARIO, CODEMPRESA, CODMODULO, [SELECT], [INSERT], [UPDATE], [DELETE], [PRINT], VENCIDAS, LIMITECREDITO, [DESC], ANULAR) VALUES (1, 1, 12, 0, 0, 0, 0, 0, 0, 0, 0, 0)")
        Dim funcion As New Funcion.Funcion
        Assert.Equal(11L, funcion.Entrar_OpciondeMenu(1, "Cliente", 1, "2"))
        Assert.Equal(0L, funcion.Entrar_OpciondeMenu(1, "Anular Venta", 1, "2"))
        Assert.Equal(0L, funcion.Entrar_OpciondeMenu(1, "Rango de Comprobantes", 1, "2"))
        Assert.Equal(0L, funcion.Entrar_OpciondeMenu(1, "Cliente", 1, "3"))
        Dim botones = Enumerable.Range(0, 8).Select(Function(i) New Button()).ToArray()
        Assert.True(funcion.Otorgarpermisos_sin_reporte("Cliente", "2", 1, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", botones(0), botones(1), botones(2), botones(3), botones(4), botones(5), botones(6), botones(7), 1))
        Assert.Equal({True, True, True, True, False, True, True, False}, botones.Select(Function(b) b.Enabled).ToArray())
        Dim mostrar As New Button
        Assert.False(funcion.Otorgarpermisos_reportes("Rango de Comprobantes", "2", 1, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", mostrar, 1))
        Assert.False(mostrar.Enabled)
    End Sub

    <Fact>
    Public Sub LaAuditoria_EscribeEnLaTransaccionDelLlamador()
        Dim auditoria As New SentAuditoria.Auditoria
        Dim ser As New BD.ABD
        Dim cnn = ser.Abrir()
        Try
            Dim trans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Prueba")
            Dim cmd As SqlCommand = cnn.CreateCommand()
            cmd.Transaction = trans
            auditoria.InsertarTabla("Unidad de Medida", "7", "KILO", SentAuditoria.Auditoria.enumAcciones.INSERTAR, 0, 0, 1, 1, cmd)
            auditoria.InsertarMovimiento("Ventas", "CASA CENTRAL", "FACTURA", "001-001-0000001", "GUARANIES", "1", "1", "01/02/2024", "01/02/2024", "", "1000", "2", 1, 0, 0, 1, 1, cmd)
            trans.Commit()
            trans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Deshecha")
            cmd.Transaction = trans
            auditoria.InsertarTabla("Unidad de Medida", "8", "LITRO", SentAuditoria.Auditoria.enumAcciones.INSERTAR, 0, 0, 1, 1, cmd)
            trans.Rollback("Deshecha")
        Finally
            ser.Cerrar(cnn)
        End Try
        Assert.Equal("ADMIN", CStr(Ejecutar("SELECT USUARIO FROM AUDITORIATABLAS WHERE NUMCODIGO = '7'")).Trim)
        Assert.Equal("Administrador", CStr(Ejecutar("SELECT NIVEL FROM AUDITORIATABLAS WHERE NUMCODIGO = '7'")).Trim)
        Assert.Equal(0, CInt(Ejecutar("SELECT COUNT(*) FROM AUDITORIATABLAS WHERE NUMCODIGO = '8'")))
        Assert.Equal(1, CInt(Ejecutar("SELECT COUNT(*) FROM AUDITORIAMOVIMIENTOS WHERE NUMERO = '001-001-0000001' AND USUARIO = 'ADMIN' AND FECHA IS NOT NULL")))
    End Sub

End Class
