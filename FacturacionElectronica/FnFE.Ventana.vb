Imports System.Data.SqlClient
Imports EsquemasFacturacionElectronica

Namespace Global.FnFE

    ''' <summary>What the window of the electronic documents (formFacturacionElectronica) and its screens ask of the data source.</summary>
    Partial Public Interface IDataSource
        Function Entrar_OpciondeMenu(ByVal codUsuario As Long, ByVal modulo As String, ByVal codEmpresa As Long, ByVal numSistemas As String) As Long
        Function Otorgarpermisos_sin_reporte(ByVal modulo As String, ByVal numSistemas As String, ByVal codUsuario As Long, ByVal tablaModulos As String, ByVal tablaUsuario As String, ByVal tablaSistemas As String, ByVal tablaModuloUsuario As String,
                                             ByVal cmdAnterior As Control, ByVal cmdPrimero As Control, ByVal cmdSiguiente As Control, ByVal cmdUltimo As Control, ByVal cmdEliminar As Control, ByVal cmdBuscar As Control, ByVal cmdNuevo As Control, ByVal cmdModificar As Control, ByVal codEmpresa As Long) As Boolean
        Function GetPendientes(ByVal datosTabla As DatosTabla, ByVal desde As Object, ByVal hasta As Object) As DataTable
        Function GetSinEnviar(ByVal datosTabla As DatosTabla, ByVal desde As Date, ByVal hasta As Date) As DataTable
        Function ActualizarEstadoSet(ByVal nombreTabla As String, ByVal campo As String, ByVal codigo As String, ByVal estadoSet As String, ByVal mensajeSet As String, ByVal protocolo As String) As Boolean
    End Interface

    Partial Public Class MSSQL_DataSourceImp

        ''' <summary>The user's access to the module (Funcion's check of the program's menus); 0 refuses it.</summary>
        Public Function Entrar_OpciondeMenu(ByVal codUsuario As Long, ByVal modulo As String, ByVal codEmpresa As Long, ByVal numSistemas As String) As Long Implements IDataSource.Entrar_OpciondeMenu
            Return New Funcion.Funcion().Entrar_OpciondeMenu(codUsuario, modulo, codEmpresa, numSistemas)
        End Function

        ''' <summary>The screen's buttons as the user's permissions on the module allow (Funcion's); False when the user has none.</summary>
        Public Function Otorgarpermisos_sin_reporte(ByVal modulo As String, ByVal numSistemas As String, ByVal codUsuario As Long, ByVal tablaModulos As String, ByVal tablaUsuario As String, ByVal tablaSistemas As String, ByVal tablaModuloUsuario As String,
                                                    ByVal cmdAnterior As Control, ByVal cmdPrimero As Control, ByVal cmdSiguiente As Control, ByVal cmdUltimo As Control, ByVal cmdEliminar As Control, ByVal cmdBuscar As Control, ByVal cmdNuevo As Control, ByVal cmdModificar As Control, ByVal codEmpresa As Long) As Boolean Implements IDataSource.Otorgarpermisos_sin_reporte
            Return New Funcion.Funcion().Otorgarpermisos_sin_reporte(modulo, numSistemas, codUsuario, tablaModulos, tablaUsuario, tablaSistemas, tablaModuloUsuario,
                                                                    cmdAnterior, cmdPrimero, cmdSiguiente, cmdUltimo, cmdEliminar, cmdBuscar, cmdNuevo, cmdModificar, codEmpresa)
        End Function

        ''' <summary>
        ''' The documents of the answer table that went to the authority (they have a CDC) and whose
        ''' answer is not final yet (neither approved nor rejected), sent (FECGRA) between desde and
        ''' hasta where they are given: CODIGO, CDC, NOMBRETABLA (the answer table) and CAMPODE (its code column).
        ''' </summary>
        Public Function GetPendientes(ByVal datosTabla As DatosTabla, ByVal desde As Object, ByVal hasta As Object) As DataTable Implements IDataSource.GetPendientes
            Dim respuestas = datosTabla.nombreTablaDE, campo = datosTabla.campoCodigo
            Return Tabla("SELECT CAST(" & campo & " AS VARCHAR(20)) AS CODIGO, CDC, '" & respuestas & "' AS NOMBRETABLA, '" & campo & "' AS CAMPODE FROM " & respuestas &
                         " WHERE ISNULL(CDC, '') <> '' AND ISNULL(ESTADOSET, '') NOT LIKE 'Aprobado%' AND ISNULL(ESTADOSET, '') NOT LIKE 'Rechazado%'" &
                         If(desde Is Nothing, "", " AND FECGRA >= @DESDE") & If(hasta Is Nothing, "", " AND FECGRA <= @HASTA"),
                         New SqlParameter("@DESDE", If(desde, DBNull.Value)), New SqlParameter("@HASTA", If(hasta, DBNull.Value)))
        End Function

        ''' <summary>
        ''' The company's documents of the table dated between desde and hasta, of an electronic voucher type and not
        ''' voided, that have not gone to the authority yet (no CDC in the answer table): their code and number, as
        ''' Ver Pendientes FE's view takes them.
        ''' </summary>
        Public Function GetSinEnviar(ByVal datosTabla As DatosTabla, ByVal desde As Date, ByVal hasta As Date) As DataTable Implements IDataSource.GetSinEnviar
            Dim d = datosTabla
            Return Tabla("SELECT T." & d.campoCodigo & ", T." & d.campoNumero & " FROM " & d.nombreTabla & " T INNER JOIN TIPOCOMPROBANTE C ON C.CODCOMPROBANTE = T.CODCOMPROBANTE LEFT JOIN " & d.nombreTablaDE & " R ON R." & d.campoCodigo & " = T." & d.campoCodigo &
                         " WHERE C.ELECTRONICO = 1 AND ISNULL(T.ESTADO, 0) <> 1 AND T.CODEMPRESA = @EMPRESA AND T." & d.campoFecha & " >= @DESDE AND T." & d.campoFecha & " < @HASTA AND ISNULL(R.CDC, '') = '' ORDER BY T." & d.campoNumero,
                         New SqlParameter("@EMPRESA", Global.FacturacionElectronica.Configuracion.EmpCodigo), New SqlParameter("@DESDE", desde.Date), New SqlParameter("@HASTA", hasta.Date.AddDays(1)))
        End Function

        ''' <summary>The authority's answer (state, message, protocol) on the document of this code in the answer table; True when a row took it.</summary>
        Public Function ActualizarEstadoSet(ByVal nombreTabla As String, ByVal campo As String, ByVal codigo As String, ByVal estadoSet As String, ByVal mensajeSet As String, ByVal protocolo As String) As Boolean Implements IDataSource.ActualizarEstadoSet
            Return Ejecutar("UPDATE " & nombreTabla & " SET ESTADOSET = @ESTADO, MENSAJESET = @MENSAJE, PROTOCOLO = @PROTOCOLO WHERE " & campo & " = @CODIGO",
                            New SqlParameter("@ESTADO", If(estadoSet, "")), New SqlParameter("@MENSAJE", If(mensajeSet, "")),
                            New SqlParameter("@PROTOCOLO", If(protocolo, "")), New SqlParameter("@CODIGO", codigo)) > 0
        End Function

    End Class

End Namespace
