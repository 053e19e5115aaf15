Imports EsquemasFacturacionElectronica

''' <summary>Whether the documents go to the tax authority one by one (NoAsincrono) or in batches.</summary>
Public Enum EnvioAsincrono
    NoAsincrono = 0
    SiAsincrono = 1
End Enum

''' <summary>
''' What every electronic document shares: the data source, the helpers, the tables of each kind of
''' document, the web service's settings (CONFIGURACIONDE) and the mail account that the start loads.
''' </summary>
Partial Public Class Configuracion

    ''' <summary>Mail account the documents are sent to the customers with; Principal loads it at the start.</summary>
    Public Shared ConfiguracionCorreo As New Emailer.ConfiguracionCorreo
    Public Shared sentFuncion As New FnFE.FuncionFE
    Public Shared dSource As FnFE.IDataSource = New FnFE.MSSQL_DataSourceImp
    Public Shared ReadOnly DataSource As New TablasDE

    ''' <summary>Company whose settings are read; 1, the first company, until a screen sets it.</summary>
    Public Shared EmpCodigo As Short = 1
    Public Shared UsuCodigo As Integer
    Public Shared NumSistemas As String
    Public Shared ModuloCodigo As String

    Private Shared _config As ConfiguracionDE

    ''' <summary>The web service's settings of the company, read from CONFIGURACIONDE the first time they are asked for.</summary>
    Public Shared Property config As ConfiguracionDE
        Get
            If _config Is Nothing Then _config = New ConfiguracionDE(dSource.GetConfiguracionDE(EmpCodigo))
            Return _config
        End Get
        Set(ByVal value As ConfiguracionDE)
            _config = value
        End Set
    End Property

End Class

''' <summary>
''' The table of each kind of document: its code and number columns, the answer table (…DE), the
''' date column and the authority's code of the kind (1 invoice, 4 self-invoice, 5 credit note,
''' 6 debit note, 7 remission note).
''' </summary>
Public Class TablasDE
    Public ReadOnly Venta As New DatosTabla("VENTAS", "CODVENTA", "NUMVENTA", 1, "VENTASDE", "FECHAVENTA")
    Public ReadOnly Devolucion As New DatosTabla("DEVOLUCION", "CODDEVOLUCION", "NUMDEVOLUCION", 5, "DEVOLUCIONDE", "FECHADEVOLUCION")
    Public ReadOnly NotaDebito As New DatosTabla("VENTAS", "CODVENTA", "NUMVENTA", 6, "VENTASDE", "FECHAVENTA")
    Public ReadOnly AutoFactura As New DatosTabla("COMPRAS", "CODCOMPRA", "NUMCOMPRA", 4, "COMPRASDE", "FECHACOMPRA")

    ''' <summary>A remission note with an invoice goes by its delivery (VENTASENTREGAS), without one by REMISION.</summary>
    Public Function NotaRemision(ByVal conFactura As Boolean) As DatosTabla
        Dim datos As DatosTabla
        If conFactura Then
            datos = New DatosTabla("VENTASENTREGAS", "CODENTREGA", "NUMREMISION", 7, "VENTASENTREGADE", "FECHAENTREGA")
        Else
            datos = New DatosTabla("REMISION", "CODREMISION", "NUMREMISION", 7, "REMISIONDE", "FECHAENTREGA")
        End If
        datos.conFactura = conFactura
        Return datos
    End Function
End Class

''' <summary>
''' A row of CONFIGURACIONDE: the service's address, the paths of each request, sending one by one
''' (TIPOENVIO 0) or in batches (1), and how often a batch's answer is asked for.
''' </summary>
Public Class ConfiguracionDE
    Public URL As String = ""
    Public Asincrono As Integer
    Public CantidadPeticiones As Long = 1000
    Public CantidadReintentos As Long = 60
    Public PeticionSincVenta, PeticionSincNotaCredito, PeticionSincNotaDebito, PeticionSincRemision As String
    Public PeticionAsincVenta, PeticionAsincNotaCredito, PeticionAsincNotaDebito, PeticionAsincRemision As String
    Public RespuestaAsincVenta, RespuestaAsincNotaCredito, RespuestaAsincNotaDebito, RespuestaAsincRemision As String
    Public DireccionRuc, DireccionKude, DireccionCdc As String

    ''' <summary>Without a row every path is empty and a send fails as with the service down.</summary>
    Public Sub New(ByVal fila As DataRow)
        If fila Is Nothing Then Exit Sub
        Dim f As New FnFE.FuncionFE
        f.putInfo(URL, fila, "URL")
        f.putInfo(Asincrono, fila, "TIPOENVIO")
        f.putInfo(CantidadPeticiones, fila, "CANTIDADPETICIONES")
        f.putInfo(CantidadReintentos, fila, "CANTIDADREINTENTOS")
        f.putInfo(PeticionSincVenta, fila, "SINCPETICIONVENTA")
        f.putInfo(PeticionSincNotaCredito, fila, "SINCPETICIONNOTACR")
        f.putInfo(PeticionSincNotaDebito, fila, "SINCPETICIONNOTADE")
        f.putInfo(PeticionSincRemision, fila, "SINCPETICIONREMISION")
        f.putInfo(PeticionAsincVenta, fila, "ASINCPETICIONVENTA")
        f.putInfo(PeticionAsincNotaCredito, fila, "ASINCPETICIONNOTACR")
        f.putInfo(PeticionAsincNotaDebito, fila, "ASINCPETICIONNOTADE")
        f.putInfo(PeticionAsincRemision, fila, "ASINCPETICIONREMISION")
        f.putInfo(RespuestaAsincVenta, fila, "ASINCRESPUESTAVENTA")
        f.putInfo(RespuestaAsincNotaCredito, fila, "ASINCRESPUESTANOTACR")
        f.putInfo(RespuestaAsincNotaDebito, fila, "ASINCRESPUESTANOTADE")
        f.putInfo(RespuestaAsincRemision, fila, "ASINCRESPUESTAREMISION")
        f.putInfo(DireccionRuc, fila, "DIRECCIONRUC")
        f.putInfo(DireccionKude, fila, "DIRECCIONKUDE")
        f.putInfo(DireccionCdc, fila, "DIRECCIONCDC")
    End Sub
End Class
