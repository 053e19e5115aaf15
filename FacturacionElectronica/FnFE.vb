Imports System.Data.SqlClient
Imports System.Globalization
Imports EsquemasFacturacionElectronica

Namespace Global.FnFE

    ''' <summary>
    ''' Funcion's helpers with those of the electronic documents: copying a row's columns onto a
    ''' document's fields and the tables of codes that the senders take; the check digit of a RUC or
    ''' CDC is Funcion's getDV.
    ''' </summary>
    Public Class FuncionFE
        Inherits Funcion.Funcion

        ''' <summary>
        ''' Copies the column onto the field, converted to the field's type. A missing column or a
        ''' NULL leaves the field as it was, so an unread block stays Nothing.
        ''' </summary>
        Public Shared Sub putInfo(Of T)(ByRef campo As T, ByVal fila As DataRow, ByVal columna As String)
            If fila Is Nothing OrElse Not fila.Table.Columns.Contains(columna) OrElse IsDBNull(fila(columna)) Then Exit Sub
            Dim tipo As Type = If(Nullable.GetUnderlyingType(GetType(T)), GetType(T))
            Dim valor As Object = fila(columna)
            If tipo Is GetType(String) Then
                campo = CType(CObj(CStr(valor).Trim), T)
            ElseIf tipo Is GetType(DateTime) Then
                campo = CType(CObj(CDate(valor)), T)
            Else
                campo = CType(Convert.ChangeType(valor, tipo, CultureInfo.InvariantCulture), T)
            End If
        End Sub

        ''' <summary>An empty table with one text column a name, such as CODVENTA, to hold the codes to send.</summary>
        Public Shared Function makeDataTable(ByVal ParamArray columnas() As String) As DataTable
            Dim tabla As New DataTable
            For Each columna As String In columnas
                tabla.Columns.Add(columna)
            Next
            Return tabla
        End Function

    End Class

    ''' <summary>FuncionFE's table of codes for the files that import FnFE alone and call it by name.</summary>
    Public Module FnFEGlobales
        Public Function makeDataTable(ByVal ParamArray columnas() As String) As DataTable
            Return FuncionFE.makeDataTable(columnas)
        End Function
    End Module

    ''' <summary>
    ''' Where the electronic documents read their data and write the tax authority's answers.
    ''' </summary>
    Partial Public Interface IDataSource
        Function DsDocumentoElectronicoVenta(ByVal codigo As Long) As DataSet
        Function DsDocumentoElectronicoDevolucion(ByVal codigo As Long) As DataSet
        Function DsDocumentoElectronicoNotaDebito(ByVal codigo As Long) As DataSet
        Function DsDocumentoElectronicoAutoFactura(ByVal codigo As Long) As DataSet
        Function DsDocumentoElectronicoNotaRemision(ByVal codigo As Long, ByVal conFactura As Boolean) As DataSet
        Function GetConfiguracionDE(ByVal codEmpresa As Long) As DataRow
        Function GetEstadoComprobante(ByVal codigo As Long, ByVal datosTabla As DatosTabla) As String
        Function GetMotivos(ByVal tipoMotivo As Integer) As DataTable
        Sub InsertTemp(ByVal documentos As DataTable, ByVal datosTabla As DatosTabla)
        Sub UpdateTemp(ByVal documentos As DataTable, ByVal datosTabla As DatosTabla)
        Function GuardarRespuesta(ByVal datosTabla As DatosTabla, ByVal codigo As Long, ByVal cdc As String, ByVal idOperacion As Long,
                                  ByVal xmlFirmado As String, ByVal estadoSet As String, ByVal mensajeSet As String, ByVal kude As String) As Boolean
        Function GuardarEstadoPorCDC(ByVal datosTabla As DatosTabla, ByVal cdc As String, ByVal estadoSet As String, ByVal mensajeSet As String) As Boolean
        Function GuardarAnulacionPorCDC(ByVal datosTabla As DatosTabla, ByVal cdc As String, ByVal estadoSet As String, ByVal mensajeSet As String) As Boolean
        Function GetDatosComprobante(ByVal codigo As Long, ByVal datosTabla As DatosTabla) As DataRow
        Function GetRucCliente(ByVal numCliente As String, ByVal codEmpresa As Long) As String
    End Interface

    ''' <summary>
    ''' The documents' data on SQL Server, through BD.ABD: the document views (CABECERA and DETALLE
    ''' by the document's code), the settings of CONFIGURACIONDE and the answer tables named by each
    ''' document's DatosTabla (VENTASDE, DEVOLUCIONDE ...).
    ''' </summary>
    Partial Public Class MSSQL_DataSourceImp
        Implements IDataSource

        ''' <summary>
        ''' Shows the message without holding up the sender, which may run in the background: on the
        ''' program's window thread when a window is open (Mono's windows take no box from another
        ''' thread), else on its own thread.
        ''' </summary>
        Public Shared Sub MsgBoxAsync(ByVal mensaje As String, Optional ByVal estilo As MsgBoxStyle = MsgBoxStyle.Information, Optional ByVal titulo As String = "Facturación Electrónica")
            Dim ventana As Form = If(Application.OpenForms.Count > 0, Application.OpenForms(0), Nothing)
            If ventana IsNot Nothing AndAlso ventana.IsHandleCreated Then
                ventana.BeginInvoke(New Action(Sub() MsgBox(mensaje, estilo, titulo)))
            Else
                Task.Run(Sub() MsgBox(mensaje, estilo, titulo))
            End If
        End Sub

        Private Function Tabla(ByVal sql As String, ByVal ParamArray parametros() As SqlParameter) As DataTable
            Dim ser As New BD.ABD
            Dim cn As SqlConnection = ser.Abrir
            Try
                Using cmd As New SqlCommand(sql, cn)
                    cmd.Parameters.AddRange(parametros)
                    Dim dt As New DataTable
                    Call New SqlDataAdapter(cmd).Fill(dt)
                    Return dt
                End Using
            Finally
                ser.Cerrar(cn)
            End Try
        End Function

        Private Function Ejecutar(ByVal sql As String, ByVal ParamArray parametros() As SqlParameter) As Integer
            Dim ser As New BD.ABD
            Dim cn As SqlConnection = ser.Abrir
            Try
                Using cmd As New SqlCommand(sql, cn)
                    cmd.Parameters.AddRange(parametros)
                    Return cmd.ExecuteNonQuery()
                End Using
            Finally
                ser.Cerrar(cn)
            End Try
        End Function

        Private Function Documento(ByVal vista As String, ByVal campo As String, ByVal codigo As Long) As DataSet
            Dim ds As New DataSet
            Dim cabecera = Tabla("SELECT * FROM VISTA_CABECERA_" & vista & "_DE WHERE " & campo & " = @CODIGO", New SqlParameter("@CODIGO", codigo))
            cabecera.TableName = "CABECERA"
            Dim detalle = Tabla("SELECT * FROM VISTA_DETALLE_" & vista & "_DE WHERE " & campo & " = @CODIGO", New SqlParameter("@CODIGO", codigo))
            detalle.TableName = "DETALLE"
            ds.Tables.Add(cabecera)
            ds.Tables.Add(detalle)
            Return ds
        End Function

        Public Function DsDocumentoElectronicoVenta(ByVal codigo As Long) As DataSet Implements IDataSource.DsDocumentoElectronicoVenta
            Return Documento("VENTA", "CODVENTA", codigo)
        End Function

        Public Function DsDocumentoElectronicoDevolucion(ByVal codigo As Long) As DataSet Implements IDataSource.DsDocumentoElectronicoDevolucion
            Return Documento("NOTADECREDITO", "CODDEVOLUCION", codigo)
        End Function

        Public Function DsDocumentoElectronicoNotaDebito(ByVal codigo As Long) As DataSet Implements IDataSource.DsDocumentoElectronicoNotaDebito
            Return Documento("NOTADEBITO", "CODVENTA", codigo)
        End Function

        Public Function DsDocumentoElectronicoAutoFactura(ByVal codigo As Long) As DataSet Implements IDataSource.DsDocumentoElectronicoAutoFactura
            Return Documento("AUTOFACTURA", "CODCOMPRA", codigo)
        End Function

        ''' <summary>With an invoice the note is keyed by its delivery (CODENTREGA), without one by CODREMISION.</summary>
        Public Function DsDocumentoElectronicoNotaRemision(ByVal codigo As Long, ByVal conFactura As Boolean) As DataSet Implements IDataSource.DsDocumentoElectronicoNotaRemision
            If conFactura Then Return Documento("NOTAREMISION", "CODENTREGA", codigo)
            Return Documento("NOTAREMISION_SINFAC", "CODREMISION", codigo)
        End Function

        ''' <summary>The company's row of CONFIGURACIONDE, or Nothing when it has none.</summary>
        Public Function GetConfiguracionDE(ByVal codEmpresa As Long) As DataRow Implements IDataSource.GetConfiguracionDE
            Dim dt = Tabla("SELECT * FROM CONFIGURACIONDE WHERE CODEMPRESA = @EMPRESA", New SqlParameter("@EMPRESA", codEmpresa))
            Return If(dt.Rows.Count > 0, dt.Rows(0), Nothing)
        End Function

        ''' <summary>The authority's state of the document, or "Pendiente" while it has no answer.</summary>
        Public Function GetEstadoComprobante(ByVal codigo As Long, ByVal datosTabla As DatosTabla) As String Implements IDataSource.GetEstadoComprobante
            Dim dt = Tabla("SELECT ISNULL(ESTADOSET, '') AS ESTADOSET FROM " & datosTabla.nombreTablaDE & " WHERE " & datosTabla.campoCodigo & " = @CODIGO",
                           New SqlParameter("@CODIGO", codigo))
            If dt.Rows.Count = 0 OrElse CStr(dt.Rows(0)(0)).Trim = "" Then Return "Pendiente"
            Return CStr(dt.Rows(0)(0)).Trim
        End Function

        ''' <summary>The authority's reasons of one kind (MOTIVOEMISION.CODTIPOMOTIVO) as Codigo and Nombre.</summary>
        Public Function GetMotivos(ByVal tipoMotivo As Integer) As DataTable Implements IDataSource.GetMotivos
            Return Tabla("SELECT NUMMOTIVOEMISION AS Codigo, RTRIM(DESMOTIVOEMISION) AS Nombre FROM MOTIVOEMISION WHERE CODTIPOMOTIVO = @TIPO ORDER BY NUMMOTIVOEMISION",
                         New SqlParameter("@TIPO", tipoMotivo))
        End Function

        ''' <summary>Marks the documents as being sent (DETEMP), so that no other sender takes them meanwhile.</summary>
        Public Sub InsertTemp(ByVal documentos As DataTable, ByVal datosTabla As DatosTabla) Implements IDataSource.InsertTemp
            For Each fila As DataRow In documentos.Rows
                Ejecutar("INSERT INTO DETEMP (NOMBRETABLA, CODIGO, FECGRA) VALUES (@TABLA, @CODIGO, GETDATE())",
                         New SqlParameter("@TABLA", datosTabla.nombreTabla), New SqlParameter("@CODIGO", CLng(fila(datosTabla.campoCodigo))))
            Next
        End Sub

        ''' <summary>Frees the documents that InsertTemp marked.</summary>
        Public Sub UpdateTemp(ByVal documentos As DataTable, ByVal datosTabla As DatosTabla) Implements IDataSource.UpdateTemp
            For Each fila As DataRow In documentos.Rows
                Ejecutar("DELETE FROM DETEMP WHERE NOMBRETABLA = @TABLA AND CODIGO = @CODIGO",
                         New SqlParameter("@TABLA", datosTabla.nombreTabla), New SqlParameter("@CODIGO", CLng(fila(datosTabla.campoCodigo))))
            Next
        End Sub

        ''' <summary>Writes the answer to one document: its row of the answer table is made or replaced.</summary>
        Public Function GuardarRespuesta(ByVal datosTabla As DatosTabla, ByVal codigo As Long, ByVal cdc As String, ByVal idOperacion As Long,
                                         ByVal xmlFirmado As String, ByVal estadoSet As String, ByVal mensajeSet As String, ByVal kude As String) As Boolean Implements IDataSource.GuardarRespuesta
            Dim tabla = datosTabla.nombreTablaDE, campo = datosTabla.campoCodigo
            Ejecutar("DELETE FROM " & tabla & " WHERE " & campo & " = @CODIGO", New SqlParameter("@CODIGO", codigo))
            Return Ejecutar("INSERT INTO " & tabla & " (" & campo & ", CDC, ID_OPERACION, XML_FIRMADO, ESTADOSET, MENSAJESET, KUDE, FECGRA) " &
                            "VALUES (@CODIGO, @CDC, @ID, @XML, @ESTADO, @MENSAJE, @KUDE, GETDATE())",
                            New SqlParameter("@CODIGO", codigo), New SqlParameter("@CDC", If(cdc, "")), New SqlParameter("@ID", idOperacion),
                            New SqlParameter("@XML", If(xmlFirmado, "")), New SqlParameter("@ESTADO", If(estadoSet, "")),
                            New SqlParameter("@MENSAJE", If(mensajeSet, "")), New SqlParameter("@KUDE", If(kude, ""))) > 0
        End Function

        ''' <summary>Writes the authority's state of the document with this CDC, as a batch's answer names it.</summary>
        Public Function GuardarEstadoPorCDC(ByVal datosTabla As DatosTabla, ByVal cdc As String, ByVal estadoSet As String, ByVal mensajeSet As String) As Boolean Implements IDataSource.GuardarEstadoPorCDC
            Return Ejecutar("UPDATE " & datosTabla.nombreTablaDE & " SET ESTADOSET = @ESTADO, MENSAJESET = @MENSAJE WHERE CDC = @CDC",
                            New SqlParameter("@ESTADO", If(estadoSet, "")), New SqlParameter("@MENSAJE", If(mensajeSet, "")), New SqlParameter("@CDC", If(cdc, ""))) > 0
        End Function

        ''' <summary>Writes the authority's answer to the cancellation of the document with this CDC (ESTADOSET_ANULADO).</summary>
        Public Function GuardarAnulacionPorCDC(ByVal datosTabla As DatosTabla, ByVal cdc As String, ByVal estadoSet As String, ByVal mensajeSet As String) As Boolean Implements IDataSource.GuardarAnulacionPorCDC
            Return Ejecutar("UPDATE " & datosTabla.nombreTablaDE & " SET ESTADOSET_ANULADO = @ESTADO, MENSAJESET_ANULADO = @MENSAJE WHERE CDC = @CDC",
                            New SqlParameter("@ESTADO", If(estadoSet, "")), New SqlParameter("@MENSAJE", If(mensajeSet, "")), New SqlParameter("@CDC", If(cdc, ""))) > 0
        End Function

        ''' <summary>
        ''' The document's number and its answer row: NUMERO, CDC, ESTADOSET, MENSAJESET, PROTOCOLO,
        ''' ESTADOSET_ANULADO, FECGRA and XML_FIRMADO; Nothing when the document does not exist.
        ''' </summary>
        Public Function GetDatosComprobante(ByVal codigo As Long, ByVal datosTabla As DatosTabla) As DataRow Implements IDataSource.GetDatosComprobante
            Dim campo = datosTabla.campoCodigo
            Dim dt = Tabla("SELECT RTRIM(T." & datosTabla.campoNumero & ") AS NUMERO, DE.CDC, DE.ESTADOSET, DE.MENSAJESET, DE.PROTOCOLO, DE.ESTADOSET_ANULADO, DE.FECGRA, DE.XML_FIRMADO " &
                           "FROM " & datosTabla.nombreTabla & " T LEFT JOIN " & datosTabla.nombreTablaDE & " DE ON DE." & campo & " = T." & campo & " WHERE T." & campo & " = @CODIGO",
                           New SqlParameter("@CODIGO", codigo))
            Return If(dt.Rows.Count > 0, dt.Rows(0), Nothing)
        End Function

        ''' <summary>The RUC of the company's customer with this number, "" when it has none.</summary>
        Public Function GetRucCliente(ByVal numCliente As String, ByVal codEmpresa As Long) As String Implements IDataSource.GetRucCliente
            Dim dt = Tabla("SELECT RTRIM(ISNULL(RUC, '')) FROM CLIENTES WHERE NUMCLIENTE = @NUMERO AND CODEMPRESA = @EMPRESA",
                           New SqlParameter("@NUMERO", If(numCliente, "").Trim), New SqlParameter("@EMPRESA", codEmpresa))
            Return If(dt.Rows.Count > 0, CStr(dt.Rows(0)(0)), "")
        End Function

    End Class

End Namespace
