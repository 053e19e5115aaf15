' Part of a Metro-styled Windows form that declares two date pickers, two color pickers, show and
' clear buttons, labels and a tooltip, plus fields for conditions, decimal count, colors and
' order. The constructor calls InitializeComponent, and disposal releases the components container
' before the base form tears itself down.
Imports CrystalDecisions.CrystalReports.Engine
Imports MetroFramework
Imports MetroFramework.Components
Imports BD.Database
Imports BD.SqlClient
Imports Funcion

Namespace Stock
Partial Public Class ControlEnvioRemisión
    Inherits MetroFramework.Forms.MetroForm

    Dim condiciones As String = ""
    Dim canDecimales As Integer
    Private ReadOnly sentFuncion As New Funcion.Funcion
    'Color del FormPanel
    Dim Color1 As String
    Dim Color2 As String
    Dim orden As String

    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdLimpiar As MetroFormCustomControls.CustomButton
    Friend WithEvents Tool As ToolTip
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Label1 As MetroFormCustomControls.CustomControl1
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Label8 As MetroFormCustomControls.CustomControl1
    Friend WithEvents cmdMostrar As MetroFormCustomControls.CustomButton
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Label6 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label11 As MetroFormCustomControls.CustomControl1

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The container is released only on explicit disposal, not from a finalizer. The base call
    ''' runs in both cases so the form's own resources are always freed.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
