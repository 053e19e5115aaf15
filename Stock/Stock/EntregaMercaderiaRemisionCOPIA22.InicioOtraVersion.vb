' Part of a Windows Forms window: builds three helper objects per instance, runs designer setup on
' construction, frees its component container on disposal, and declares its labels and inputs
' WithEvents.
Imports System.Data.OleDb
Imports FacturacionElectronica
Imports Funcion
Imports BD
Imports SentEntregaMercaderiaManualDE
Imports SentDetallePc
Imports SentVentas

Namespace stock
Partial Public Class EntregaMercaderiaRemisionCOPIA22
    Inherits System.Windows.Forms.Form
    Dim log_remision As New LogFE
    Dim sentEntregaMercaderiaManualDE As New SentEntregaMercaderiaManualDE.EntregaMercaderiaManualDE()
    Dim sentdetpc As New DetPc



    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' True only on an explicit Dispose; from the finalizer, managed components are left alone.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls; assigning a new control moves the
    ''' handlers to it.
    ''' </summary>
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents Linea5 As System.Windows.Forms.Label

End Class
End Namespace
