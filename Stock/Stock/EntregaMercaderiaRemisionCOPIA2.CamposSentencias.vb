' Adds form-level fields to this Windows Forms class: one instance each of SentVentas.Ventas and
' SentDetallePc.DetPc, plus two string flags.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared


Namespace stock
Partial Public Class EntregaMercaderiaRemisionCOPIA2
    Inherits System.Windows.Forms.Form

    Dim sentVentas As New SentVentas.Ventas
    Dim sentdetpc As New SentDetallePc.DetPc
    ''' <summary>
    ''' These flags are strings holding "SI" or "NO", not Booleans, so any check must match that
    ''' exact text.
    ''' </summary>
    Private CargarOP As String = "SI"
    Private CargarSINOP As String = "NO"

End Class
End Namespace
