Namespace Stock
''' <summary>
''' The data of the Fennobex service sheets (Planilla de Orden de Trabajo, de Adelantos, Control de
''' Comisiones): MakeDataSetServicioFennobex makes its lines' table anew, numbered (Lin) and checked
''' for reconciliation (CONCILIAR) by operation and agent.
''' </summary>
Public Class PlanillaServicioFennobex
    Inherits DataSet

    Public Sub MakeDataSetServicioFennobex()
        Tables.Clear()
        Dim detalle As DataTable = Tables.Add("dtDetalle")
        detalle.Columns.Add("Lin", GetType(Long))
        detalle.Columns.Add("CONCILIAR", GetType(Boolean))
        detalle.Columns.Add("Codoperacion", GetType(String))
        detalle.Columns.Add("agecod", GetType(String))
    End Sub
End Class
End Namespace
