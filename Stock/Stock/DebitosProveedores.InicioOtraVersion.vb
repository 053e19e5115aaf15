' Sets up a Windows Forms form: the constructor creates helper objects, empty data sets and
' tables, and initial flag values before building the controls, and Dispose releases the
' designer's component container.
Imports Funcion
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports BD.Windows.Forms
Imports CrystalDecisions
Imports SentFacturaAPagar
Imports CrystalDecisions.CrystalReports.Engine
Imports SentPresupuesto2
Imports Reportes

Namespace Stock
Partial Public Class DebitosProveedores
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()
        sentFuncion = New Funcion.Funcion()
        sentfuncion2 = New Funcion.Cadenas()
        sentDebitosProveedores = New SentFacturaAPagar.FacturaAPagar()
        myDataSet = New DataSet("myDataSet")
        myDataSet2 = New DataSet("myDataSet2")
        detcobranza = New DataTable("CobranzaDetalle")
        detPrecio = New DataTable()
        ' These values are assigned before InitializeComponent runs, so they already exist while
        ' the controls are being built.
        CargarDatos = True
        dsRecorrer = New DataSet()
        dsMoverVentas = New DataSet()
        modificaPagos = 0
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is released only on an explicit Dispose call, not from the
        ' finalizer path, while the base Dispose always runs.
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
