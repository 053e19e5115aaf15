' Holds the private, form-wide state of a Windows Forms form in the Stock namespace. This state
' includes helper objects from the imported data-access libraries, DataTables, DataSets and SQL
' readers, and numeric and string fields that any member of the class can read and write between
' calls.
Imports SentTintometrico.SentTintometrico
Imports SentVentas.Ventas
Imports SentSaldoCliente.SaldoCliente

Imports Funcion.Funcion
Imports System
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.IO.StreamWriter
Imports SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
Imports AccesoVentas

Namespace Stock
Partial Public Class TintometricoJalralia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dim at class level makes each of these fields Private, and reference-typed fields like these
    ''' stay Nothing until they are assigned.
    ''' </summary>
    Dim SentTintometrico As SentTintometrico.SentTintometrico
    Dim sentVentas As SentVentas.Ventas
    Dim SentSaldoCliente As SentSaldoCliente.SaldoCliente

    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim CargarDatos As Boolean
    Dim direccionTemporal As String
    Dim sentFuncion As Funcion.Funcion
    Dim detVentas As DataTable
    ''' <summary>
    ''' With no As clause and no initializer, myDataSet is typed Object, so members reached through
    ''' it are late-bound.
    ''' </summary>
    Dim myDataSet
    Dim detPrecio As DataTable
    Dim EstadoDetalle As Integer
    Dim Linea As Integer
    Dim ultimaLinea As Integer
    Dim detallePedido As DataTable

    Dim sentdetpc As SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    ''' <summary>
    ''' In a declaration list, a name without its own As clause takes the type of the next As
    ''' clause, so dr and dr2 are both SqlDataReader; dsRecorrer, comision and Color1 follow the
    ''' same rule.
    ''' </summary>
    Dim dr, dr2 As SqlDataReader


    Dim codcompro As Long
    Dim numero As String
    Dim numcompro As String
    Dim dsRecorrer, dsMoverVentas As DataSet
    Dim dt As DataTable
    Dim comision, listaprecio As Decimal

    Dim Timbrado As String
    Dim fechainciovalidez As String
    Dim serie As String
    Dim puerto As String

    Dim c As Integer
    Dim Color1, Color2 As String

    Dim codSucursalPertenece As Long
    Dim numSucursalPertenece As String
    Dim txtnumsucursal As String
    Dim validez As String
    Dim base As Integer
    Dim marca As Integer
    Dim medida As Integer
    Dim estadotxt As TextBox
    Dim activotxt As TextBox
    Dim txtprecio As TextBox
    Dim nombrereport As String
    Dim canDecimales As Integer
    Dim cantidadLineas As Integer
    Dim tipocliente As Long
    Dim ClienteExento As Integer
    Dim SaldoCtaCte As Decimal
    Dim NUMPRECIOLISTA As String
    Dim precioventalista As Decimal
    Dim precioventalistaActual As Decimal
    Dim VencimientoFactura As Integer
    Dim PorcientoDescuento As Decimal
    Dim LimiteCredito As Decimal
    Dim totalsaldo As Decimal
    Dim ControlLimite As Integer
    Dim ModificaPrecio As Integer
    Dim StockNegativo As Integer
    Dim Estado As Integer
    Dim diasVencimiento As Integer
    Dim minimafecha As String
    Dim descuentogra As Decimal
    Dim descuentoexe As Decimal


    Dim dsIva2 As DataSet
    Dim TablaIva As DataTable
    ''' <summary>
    ''' Decimal fields start at 0, so values such as Exenta and Gravada read as zero until set.
    ''' </summary>
    Dim Exenta, exentamasdesc As Decimal
    Dim impExenta As Decimal
    Dim Gravada, impGravada As Decimal
    Dim gravadamasdesc As Decimal
    Dim Iva, suma, coefi, impgra, porcentaje, importe As Decimal
    Dim porivaproducto, coheivaproducto, ivamostrar As Decimal
    Dim Descuento As Decimal
    Dim sumacantidad As Decimal
    ''' <summary>
    ''' Separate As clauses give codventatinto the type Integer and total the type Decimal; dif,
    ''' codmoneda and totalcheques below mix types the same way.
    ''' </summary>
    Dim codventatinto As Integer, total As Decimal

    ''' <summary>
    ''' myDataSet2 is also an untyped Object field.
    ''' </summary>
    Dim myDataSet2
    Dim detCobranza As DataTable
    Dim EstadoDetalle2, Linea_2 As Integer
    Dim frecuencia As Decimal
    Dim cantidadcuotas As Decimal
    Dim cuentacuota As Long
    Dim fechaPV As String
    Dim CargarFormaPago As Integer
    Dim dif As Decimal, codmoneda As Long, totalcheques As Decimal

    Dim AccesoVentas As AccesoVentas
    Dim clientecredito As Integer
    Dim bloqueado As Integer
    Dim codIdentidicador As Integer
    Dim Ruc As String

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region

End Class
End Namespace
