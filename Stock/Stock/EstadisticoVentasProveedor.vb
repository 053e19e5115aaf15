' Partial form, derived from a Metro form, that holds fields for a condition, an order, a decimal
' count and two color strings, plus several text boxes, custom labels and a numeric check box; the
' constructor builds the controls and Dispose releases the component container.
Namespace Stock
Partial Public Class EstadisticoVentasProveedor
    Inherits MetroFramework.Forms.MetroForm

    Dim i As Integer
    Dim condicion As String
    Dim orden As String
    Dim canDecimales As Integer
    Dim Color1 As String
    Dim Color2 As String

    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents Label98 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label99 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents Label100 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label101 As MetroFormCustomControls.CustomControl1
    Friend WithEvents chkNumerico As System.Windows.Forms.CheckBox
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The WithEvents controls stay Nothing until InitializeComponent has run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is disposed only on explicit disposal and only when it was
        ' created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs in every case.
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
