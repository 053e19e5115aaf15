' Holds the constructor, the disposal and the form-level state of a form for modifying sales. The
' field initializers here run as the instance is created, right after MyBase.New and before
' InitializeComponent. The detail tables, currency boxes, flags and product lists are declared at
' form scope, so every method of the partial class shares them for the form's lifetime.
Imports BD.Funciones
Imports Funcion.Validaciones
Imports Funcion.Conversor

Imports System.Data.OleDb
Imports vbWindowsUI.MiWin
Imports LaMarvin.Windows.Forms
Imports sentLimiteCredito
Imports TxtMoneda
Imports Fecha

Imports Reportes.UtilCrystal
Imports CrystalDecisions.CrystalReports.Engine

Imports SentColores
Imports SentRangoComprobanteDetalle

Namespace Stock
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

    Public Sub New()
        ' MyBase.New must be the first statement, and the field initializers run right after it,
        ' so the fields are already set when InitializeComponent executes.
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, so the managed designer
        ' components are left alone.
        If disposing Then
            ' components stays Nothing when the designer created no components, so the check
            ' avoids a null reference.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed on both paths, whether or not the components were released.
        MyBase.Dispose(disposing)
    End Sub

    'instancio la clase de Ventass del Stock
    Private WithEvents myDataGrid As DataGrid
    Private WithEvents mydatagrid2 As DataGrid
    Dim sentVentas As SentVentas.Ventas = New SentVentas.Ventas()
    Dim sentIva As SentIva.IVA = New SentIva.IVA()
    Dim SentCierreCaja As SentCierreCaja.CierreCaja = New SentCierreCaja.CierreCaja()

    Dim detRemision As New DataTable("detRemision")
    Dim detVentas As New DataTable("detVentas")
    Dim detCobranza As New DataTable("detCobranza")
    Dim myDataSet2 As New DataSet("myDataSet2")

    Dim CargarDatos As Boolean = True

    Dim detPrecio As New DataTable
    Dim txtPrecio As New TxtMoneda.TxtMoneda()
    ''' <summary>
    ''' These line codes are copied into Long fields when the form is built, so this instance keeps
    ''' the values Principal held at that moment.
    ''' </summary>
    Dim CodLineaTarjeta As Long = Principal.TARJETAS
    Dim CodLineaDsn As Long = Principal.ESN
    Dim CodLineaSimCard As Long = Principal.SIMCARD
    Dim CodClienteGeneral As Long = Principal.CLIENTESGENERALES
    Dim VentasMinimo As Decimal = 15000
    Dim detTarjeta As New DataTable("Tarjeta")
    Dim detTpy As New DataTable("Tpy")
    Dim detRangoTpy As New DataTable("RangosTpy")
    Dim detRango As New DataTable("Rangos")
    Dim detDsn As New DataTable("detEsn")
    Dim detSimcard As New DataTable("SimCard")
    Dim MostrarPanel As Boolean = False
    Dim YaMostroPrimerPanel As Boolean = False
    Private cotizacion1 As New TxtMoneda.TxtMoneda()
    Private cotizacion2 As New TxtMoneda.TxtMoneda()

    Dim modificarFormaCobro As Boolean = False
    Dim modificarCheque As Boolean = False
    Dim modificarTarjeta As Boolean = False
    Dim modificarNotaCredito As Boolean = False

    Dim aceptar As Boolean = True

    Dim cotizacion As New TxtMoneda.TxtMoneda()

    Dim importeFactura As New TxtMoneda.TxtMoneda()
    Dim importeFormaCobro As New TxtMoneda.TxtMoneda()
    Dim contador As Long = 0

    ''' <summary>
    ''' Round-tripping through ToShortDateString drops the time of day, which leaves midnight of the
    ''' creation date, parsed with the current culture.
    ''' </summary>
    Dim FechaActual As Date = CDate(Now.ToShortDateString)
    Dim FechaMenor As Long = 2
    Dim FechaMayor As Long = 1
    Dim CondicionGrabar As Boolean = False
    Dim ValorDevuelto As Integer = 0
    Private RetornarPrioridad As Long = 0
    Private TipoImpresion As String = "Ticket"

    Dim VectorProductoCodigo As New ArrayList
    Dim VectorProductoBarra As New ArrayList
    Dim VectorProductoCantidad As New ArrayList
    Dim dt As New DataTable


    '****************************************************
    '*********** VARIABLES PARA LA CALCULADORA **********
    Dim ImporteManoOBra As Decimal = 0#
    '****************************************************
    Dim Sucursal As String = ""
    Dim Ip As String = ""
    Dim MostrarPaneles As Boolean = True
    Dim ASR As Integer = 0
    Dim NumeroSugerido As String = ""
    Dim PrimerTpyObtenido As String = ""


#End Region

End Class
End Namespace
