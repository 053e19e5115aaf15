Namespace Stock
''' <summary>
''' The parts of Actualizar Precio de Venta (Color y Company) that its pieces name and no piece
''' holds: the range descriptions' labels, the raise or lower options, the percentage, the preview
''' grid of this company's prices, the preview's tables and values, its data class, its load and its Enter on the
''' percentage that previews both companies' new prices.
''' </summary>
Partial Public Class ActualizarPrecioVentaNuevo

    Friend WithEvents Label2 As New Label
    Friend WithEvents Label4 As New Label
    Friend WithEvents Label6 As New Label
    Friend WithEvents Label8 As New Label
    Friend WithEvents Label10 As New Label
    Friend WithEvents Label12 As New Label
    Friend WithEvents Label14 As New Label
    Friend WithEvents Label16 As New Label
    Friend WithEvents Label18 As New Label
    Friend WithEvents Label20 As New Label
    Friend WithEvents Label24 As New Label
    Friend WithEvents Label25 As New Label
    Friend WithEvents Label26 As New Label
    Friend WithEvents Label30 As New Label
    Friend WithEvents Label31 As New Label
    Friend WithEvents Label32 As New Label
    Friend WithEvents FlatRadioButton1 As New RadioButton With {.Text = "Aumentar", .Checked = True, .Location = New Point(440, 160), .AutoSize = True}
    Friend WithEvents FlatRadioButton2 As New RadioButton With {.Text = "Disminuir", .Location = New Point(530, 160), .AutoSize = True}
    Friend WithEvents TxtMoneda1 As New TxtMoneda.TxtMoneda With {.Location = New Point(630, 158), .Size = New Size(80, 20)}
    Friend WithEvents dgDetalle As New DataGrid With {.Dock = DockStyle.Fill}

    Private sentMantenimientoPrecio As New sentMantenimientoPrecio.sentMantenimientoPrecio()
    Private detPrecio As New DataTable("detPrecio")
    Private detPrecioCompany As New DataTable("detPrecioCompany")
    Private condicion As String = ""
    Private CodigoBarra As String = ""
    Private PrecioActual, NuevoPrecio, PrecioRedondeo As Decimal
    ''' <summary>1 when CompararIguales found products in one company and not in the other.</summary>
    Private DetalleDistintos As Integer

    Private Sub ActualizarPrecioVentaNuevo_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Controls.AddRange({FlatRadioButton1, FlatRadioButton2, TxtMoneda1})
        PanelColor.Controls.Add(dgDetalle)
        MakeTablePrecio()
        MakeTablePrecioCompany()
        Limpiar()
    End Sub

    ''' <summary>Enter on the percentage previews the new prices of the ranges in both companies and compares their products.</summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        If e.KeyChar <> ChrW(13) Then Return
        ArmarCondicion()
        ActualizarPrecioNuevo()
        ActualizarPrecioNuevoCompany()
        DetalleDistintos = 0
        CompararIguales()
        cmdGrabar.Focus()
    End Sub

    ''' <summary>A new update: the ranges, their descriptions, the percentage and both previews empty.</summary>
    Private Sub Limpiar()
        For Each caja As Control In Controls
            If TypeOf caja Is TextBox Then caja.Text = "" : caja.Tag = 0
        Next
        For Each etiqueta In {Label2, Label4, Label6, Label8, Label10, Label12, Label14, Label16, Label18, Label20, Label24, Label25, Label26, Label30, Label31, Label32, Label36, Label37, Label38}
            etiqueta.Text = ""
        Next
        TxtMoneda1.Text = ""
        TxtMoneda1.TxtMonedaBase = "0"
        detPrecio.Rows.Clear()
        detPrecioCompany.Rows.Clear()
        DetalleDistintos = 0
    End Sub

End Class
End Namespace
