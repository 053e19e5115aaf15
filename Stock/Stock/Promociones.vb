' Declares part of a Windows Forms window: helper objects, two datasets and a load flag kept as
' per-form state, plus the controls it shows. The constructor runs the base Form constructor, then
' InitializeComponent, so controls exist before any other code touches them. Dispose frees the
' components container only on an explicit dispose and always hands off to the base Form.
Imports System.IO.File  'Para manipular archivos de texto...


Namespace Stock
Partial Public Class Promociones

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' These helper objects, like the one at 17, are created once per form instance by the field
    ''' initializers and live as long as the form.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentPromociones As New SentPromociones.Promociones
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' VB runs field initializers right after MyBase.New, so this flag is already True when
    ''' InitializeComponent runs.
    ''' </summary>
    Dim CargarDatos As Boolean = True 'revisa si ya cargo una vez

    'refellir y propagar el proceso en el dataset, los cambios que provengan de las modificaciones en el grid
    Private ds As New DataSet
    ''' <summary>
    ''' DsMover is a separate DataSet from ds, so tables filled into one do not appear in the other.
    ''' </summary>
    Private DsMover As New DataSet
    Dim ser As New BD.ABD

    ''' <summary>
    ''' WithEvents lets methods with a Handles clause receive this control's events; assigning a new
    ''' control to the field moves those handlers to it.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label

    Public Sub New()
        ' The base Form must be built before InitializeComponent adds controls to it.
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' With disposing False, as on a finalizer path, managed objects such as components are
        ' left alone and only the base cleanup runs.
        If disposing Then
            ' components can be Nothing if the form never created any, so the check avoids a null
            ' reference.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' This runs on both paths so the Form always frees its own resources, including its window
        ' handle.
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents cmdbuscar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmdGrilla As System.Windows.Forms.PictureBox
    Friend WithEvents cmdNuevoCoti As System.Windows.Forms.PictureBox
    Friend WithEvents cmdGrabarCoti As System.Windows.Forms.PictureBox
    Friend WithEvents cmdEliminarCoti As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Tool As System.Windows.Forms.ToolTip
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents dGdetalle As System.Windows.Forms.DataGrid
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label

End Class
End Namespace
