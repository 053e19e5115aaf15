' Holds part of a Windows Forms form: its working state (several DataTables, decimal amounts, a
' line counter and flags), some of its controls, and its constructor and Dispose override. The
' constructor creates the designer controls first and then runs MakeTable, Limpiar,
' Principal.AsignarEventos, Configuraciones and Principal.ConfiguracionProduccion in that fixed
' order. Dispose releases the designer's component container and then hands off to the base form.
Imports System.Data.SqlClient
Imports Funcion.Funciones

Namespace Stock
Partial Public Class AjustesProduccion
    Inherits System.Windows.Forms.Form

    Private sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Private sentAjustesProduccion As New SentAjustes.AjusteProduccion

    Private Color1 As String
    Private Color2 As String
    Private Linea As Integer
    ''' <summary>
    ''' Field initializers run before the constructor body, so this is already True when the
    ''' constructor's calls begin.
    ''' </summary>
    Private CargarDatos As Boolean = True
    Private EstadoDetalle As Integer
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    Private detAjustes As DataTable
    Private dtDatos As DataTable
    Private dtMoneda As DataTable
    Private costo As Decimal
    Private cotiproducto As Decimal
    Private cotizacion As Decimal
    Private cantidad As Decimal
    Private Candecimales As Integer
    Private Decimales As Integer

    ''' <summary>
    ''' Fixed at 5, unlike Candecimales and Decimales, which are plain fields that can change at run
    ''' time.
    ''' </summary>
    Private Const CANDECIMALESAJUSTE As Integer = 5

    Private codSucursalPertenece As Long

    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda34 As TxtMoneda.TxtMoneda
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label

#Region "Variables"

    Dim actualizarProduccion As Boolean
#End Region

    Friend WithEvents FlatCheckBox2 As vbWindowsUI.FlatCheckBox

    Private usuario As String

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent()
        MakeTable()
        Limpiar()
        ' By this point InitializeComponent has created the controls, so the form passed here
        ' already has them.
        Principal.AsignarEventos(Me)
        Configuraciones()
        Principal.ConfiguracionProduccion()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False, only the base form's cleanup runs.
        If disposing Then
            ' components is Nothing if the designer never created a container.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button

#End Region

End Class
End Namespace
