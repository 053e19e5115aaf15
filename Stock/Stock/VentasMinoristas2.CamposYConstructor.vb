' Holds the fields and constructor of the VentasMinoristas2 form, including helper objects
' (sentVentas, sentIva, SentCierreCaja), a DataTable and TxtMoneda controls. The constructor runs
' these steps in order: InitializeComponent, the five Make* calls, limpiar, event assignment on
' the form and its four panels, and then Configuraciones. Dispose frees the designer components
' before handing off to the base form.
Imports SentVentas
Imports SentClientes
Imports TxtMoneda
Imports BD
Imports System.Data.SqlClient
Imports Fecha
Imports System.Math
Imports WinPopup
Imports System.IO.Ports
Imports System.Management
Imports System.Drawing.Printing
Imports SentAjustes
Imports System.Drawing
Imports SentIva
Imports Funcion
Imports LaMarvin.Windows.Forms
Imports SentCotizacion
Imports SentRangoComprobanteDetalle
Imports SentFormaPago
Imports SentPresupuesto
Imports SentClienteagrupacion
Imports SentCobrador
Imports SentCiudad
Imports SentCierreCaja
Imports SentEmpresa
Imports SentConfiguracion
Imports SentConfiguracionNVR

Namespace Stock
Partial Public Class VentasMinoristas2
    Inherits System.Windows.Forms.Form

    Public sentVentas As New SentVentas.Ventas
    Dim sentIva As New SentIva.Iva
    Public SentCierreCaja As New CierreCaja
    Dim dtDatos As New DataTable
    Public CargarDatos As Boolean = True
    Dim Sucursal As String = ""
    Public Ip As String = ""


#Region "Definicion de Variables Publicas"

    Public txtPrecio As New TxtMoneda.TxtMoneda
    Public cotizacion1 As New TxtMoneda.TxtMoneda
    Public cotizacion2 As New TxtMoneda.TxtMoneda
    Public CodTicket As Integer = 0
  
#End Region

#Region "Crear Tablas"


#End Region


#Region "Codigo generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Crear la tabla con la que va a trabajar este formulario
        'la proxima vez trabaja directamente  contra la BD
        MakeTable()
        MakeTableFpago()
        MakeTablePresupuestoVenta()
        MakeTableEnvase()
        MakeTableTicket()

        ' limpiar runs only after all five Make* calls have returned.
        limpiar()
        ' Principal.AsignarEventos is called once for the form and then once for each of Panel1
        ' through Panel4.
        Principal.AsignarEventos(Me)
        Principal.AsignarEventos(Panel1)
        Principal.AsignarEventos(Panel2)
        Principal.AsignarEventos(Panel3)
        Principal.AsignarEventos(Panel4)

        ' Configuraciones is the final constructor step and runs after every event assignment.
        Configuraciones()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only when disposing is True, but the base Dispose runs
        ' in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region
      

End Class
End Namespace
