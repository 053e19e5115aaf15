' Part of a Windows Forms form: the constructor builds its designer controls, and Dispose frees
' them before the base form cleans up.
Imports System.Math
Imports System.Data.OleDb
Imports RareFind.DigitalDocumentCreation
Imports C1.C1Excel
Imports C1.Win.C1TrueDBGrid
Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        InitializeComponent()
    End Sub

    'Required by the Windows Form Designer
    Dim sort As Integer = 1
    Dim z As System.Drawing.Color = New System.Drawing.Color
    Dim rf As Integer = 0
    Dim wt As Integer = 1024, Ht As Integer = 730
    ''' <summary>
    ''' Bounds are inclusive, so this has 45 slots, 0 to 44, and each is Nothing until assigned.
    ''' </summary>
    Dim hotbut(44) As Button
    Public colorbut(9) As System.Drawing.Color

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' This is skipped during finalization and when there is no designer container.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub
#End Region
End Class
End Namespace
