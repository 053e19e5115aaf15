Imports System.Data.SqlClient

Namespace SentInformes
''' <summary>
''' The printed documents of the range printing screens (RangoComprobante, RangoImpresionFacturas,
''' RangoImpresionFacturas2, RangoImpresionTicket, RangoExportacionTicket, RangoImpresionTransferencia),
''' laid out as the single documents print them.
''' </summary>
Partial Public Class Informes

    ''' <summary>
    ''' The debit notes of the voucher range (RangoComprobante, impNotaDebito3): the sales of the
    ''' company that the screen's condition picks (on S, the branch; TC, the voucher type; V, the sale),
    ''' each laid out as ImpfacturaautoimpresorDE, one Cabecera row a note and the lines of all; the
    ''' ranges' texts only describe it.
    ''' </summary>
    Public Function ImpNotaDebitoUltimo(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long, ByVal desSucursal As String,
                                        ByVal sucursalDesde As String, ByVal desSucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalHasta As String,
                                        ByVal comprobanteDesde As String, ByVal desComprobanteDesde As String, ByVal comprobanteHasta As String, ByVal desComprobanteHasta As String,
                                        ByVal numeroDesde As String, ByVal numeroHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                        ByVal canDecimales As Integer, ByVal condiciones As String, ByVal orden As String) As DataSet
        Dim notas As New DataSet("DsBalance")
        If Not String.IsNullOrEmpty(esquema) AndAlso IO.File.Exists(esquema) Then notas.ReadXmlSchema(esquema)
        Dim codigos As New List(Of Long)
        Using lector As SqlDataReader = New SentVentas.Ventas().ObtenerFacturas(condiciones, codEmpresa)
            While lector.Read
                codigos.Add(CLng(lector("CODVENTA")))
            End While
        End Using
        For Each codVenta As Long In codigos
            notas.Merge(ImpfacturaautoimpresorDE(esquema, codEmpresa, desEmpresa, codSucursal, desSucursal, codVenta, canDecimales))
        Next
        Return notas
    End Function

    ''' <summary>ImpfacturaautoimpresorDE with the logo of the sale (LOGOS.LOGOIMAGEN of codLogo) as Cabecera's Logo, for impFacturaElectronicaLogo.</summary>
    Public Function ImpfacturaautoimpresorDE2(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long,
                                              ByVal desSucursal As String, ByVal codVenta As Long, ByVal canDecimales As Integer, ByVal timbrado As String,
                                              ByVal habilitacion As String, ByVal finVigencia As String, ByVal copia As String, ByVal vendedor As String,
                                              ByVal codLogo As Long) As DataSet
        Dim ds As DataSet = ImpfacturaautoimpresorDE(esquema, codEmpresa, desEmpresa, codSucursal, desSucursal, codVenta, canDecimales, timbrado, habilitacion, finVigencia, copia, vendedor)
        Dim logo As DataTable = LlenarInforme("Logo", "SELECT LOGOIMAGEN FROM LOGOS WHERE CODLOGO = @LOGO", "@LOGO", codLogo).Tables(0)
        Dim cabecera As DataTable = ds.Tables("Cabecera")
        If Not cabecera.Columns.Contains("Logo") Then cabecera.Columns.Add("Logo", GetType(Byte()))
        For Each fila As DataRow In cabecera.Rows
            fila("Logo") = If(logo.Rows.Count > 0, logo.Rows(0)(0), DBNull.Value)
        Next
        Return ds
    End Function

    ''' <summary>The electronic delivery note of that code as the range printing screen prints it (RangoImpresionFacturas2): NotaRemision's header and lines.</summary>
    Public Function ImpEntregaMercaderiaElectronicoNew(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codRemision As Long,
                                                       ByVal codSucursal As Long) As DataSet
        Return NotaRemision(esquema, codEmpresa, desEmpresa, codRemision)
    End Function

    ''' <summary>
    ''' The invoice of the range printing screens (impFacturaAuto): ImpfacturaConcel's lines with the
    ''' copy's label (COPIA: original, duplicate, triplicate) and the self-printer's authorisation
    ''' (HABILITACION) on each.
    ''' </summary>
    Public Function ImpfacturaTorvelixAuto(ByVal codVenta As Object, ByVal canDecimales As Integer, ByVal tarjetas As String, ByVal simcard As String, ByVal esn As String,
                                           ByVal cargaExpres As String, ByVal copia As String, ByVal habilitacion As String) As ArrayList
        Dim lineas As ArrayList = ImpfacturaConcel(codVenta, canDecimales, tarjetas, simcard, esn, cargaExpres)
        If lineas.Count = 0 Then Return lineas
        Dim tabla As DataTable = CType(lineas(0), DataRowView).Row.Table
        tabla.Columns.Add("COPIA", GetType(String)).DefaultValue = copia
        tabla.Columns.Add("HABILITACION", GetType(String)).DefaultValue = habilitacion
        For Each fila As DataRow In tabla.Rows
            fila("COPIA") = copia
            fila("HABILITACION") = habilitacion
        Next
        Return lineas
    End Function

    ''' <summary>The same invoice for the PDF layouts that RangoExportacionTicket and RangoImpresionTicket export (impFacturaAutoPDF2, 3 for FAE); the layout's lines and FAE only choose it.</summary>
    Public Function ImpfacturaTorvelixAutoPDF2(ByVal codVenta As Object, ByVal canDecimales As Integer, ByVal tarjetas As String, ByVal simcard As String, ByVal esn As String,
                                               ByVal cargaExpres As String, ByVal copia As String, ByVal habilitacion As String, ByVal cantidadLineas As Integer,
                                               ByVal electronica As Boolean) As ArrayList
        Return ImpfacturaTorvelixAuto(codVenta, canDecimales, tarjetas, simcard, esn, cargaExpres, copia, habilitacion)
    End Function

    ''' <summary>
    ''' The company's transfer of that number, as the range printing screen prints it
    ''' (RangoImpresionTransferencia: imptransferencia, impRangoNotaRemisión): ImpNotaRemisión's.
    ''' </summary>
    Public Function ImpRangoNotaRemisión(ByVal numTransferencia As String, ByVal tarjetas As Object, ByVal esn As Object, ByVal simcard As Object, ByVal cargaExpres As Object) As DataSet
        Dim codTransferencia As Long = CLng(Val(Escalar("SELECT MAX(CODTRANSFERENCIA) FROM TRANFERENCIA WHERE CODEMPRESA = @CODIGO AND NUMTRANSFERENCIA = @NUMERO",
                                                        empCodigo, "@NUMERO", numTransferencia)))
        Return ImpNotaRemisión(codTransferencia, tarjetas, esn, simcard, cargaExpres)
    End Function

    Public Function ImpRangoTransferencia(ByVal numTransferencia As String, ByVal tarjetas As Object, ByVal esn As Object, ByVal simcard As Object, ByVal cargaExpres As Object) As DataSet
        Return ImpRangoNotaRemisión(numTransferencia, tarjetas, esn, simcard, cargaExpres)
    End Function

End Class
End Namespace
