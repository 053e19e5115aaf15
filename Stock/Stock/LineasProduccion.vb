Namespace Stock
''' <summary>
''' The production lines that the production entry screens (Ingreso de Productos Derivados, de Pasta)
''' keep in their grid, one line a production order received: LIN, COMPROBANTE, ORDEN, CODIGOBARRA,
''' PRODUCTO, MEDIDA, CANTIDAD, COSTO and TOTAL (the quantities as the screen shows them).
''' </summary>
Public NotInheritable Class LineasProduccion

    ''' <summary>The grid's columns; the product's description takes the width given.</summary>
    Public Shared Sub Estilo(ByVal grilla As DataGrid, ByVal anchoProducto As Integer)
        Dim estilo As New DataGridTableStyle With {.MappingName = "dtProduccion", .AlternatingBackColor = Color.LightGray, .AllowSorting = False,
                                                   .ReadOnly = True, .SelectionBackColor = Color.PaleGreen}
        For Each columna In {({"LIN", "Nº", 50}), ({"COMPROBANTE", "Comprobante", 100}), ({"ORDEN", "Orden Nº", 100}), ({"CODIGOBARRA", "Producto", 100}),
                             ({"PRODUCTO", "", anchoProducto}), ({"MEDIDA", "Medida", 100}), ({"CANTIDAD", "Cantidad", 100}), ({"COSTO", "Costo", 100}), ({"TOTAL", "Total", 100})}
            Dim col As New DataGridTextBoxColumn With {.MappingName = CStr(columna(0)), .HeaderText = CStr(columna(1)), .Width = CInt(columna(2))}
            If {"CANTIDAD", "COSTO", "TOTAL"}.Contains(col.MappingName) Then col.Alignment = HorizontalAlignment.Right
            estilo.GridColumnStyles.Add(col)
        Next
        grilla.ReadOnly = True
        grilla.TableStyles.Clear()
        grilla.TableStyles.Add(estilo)
    End Sub

    ''' <summary>
    ''' Whether the line typed may go in: a voucher, an order and a quantity above 0, and (unless the
    ''' line is being changed) an order not yet in the lines; the message says what is missing.
    ''' </summary>
    Public Shared Function Valida(ByVal comprobante As TextBox, ByVal orden As TextBox, ByVal cantidad As TxtMoneda.TxtMoneda, ByVal lineas As DataTable,
                    ByVal cambiando As Boolean, ByVal win As WinPopup.WinPopup) As Boolean
        Dim falta As Control = Nothing
        If comprobante.Text = "" Then
            Mensaje("Ingrese Comprobante", win) : falta = comprobante
        ElseIf orden.Text = "" Then
            Mensaje("Ingrese Orden Nº", win) : falta = orden
        ElseIf Not IsNumeric(cantidad.Text) OrElse CDec(cantidad.Text) <= 0 Then
            Mensaje("Ingrese cantidad", win) : falta = cantidad
        ElseIf Not cambiando AndAlso lineas.Rows.Cast(Of DataRow).Any(Function(f) Val(f("CODORDEN")) = Val(orden.Tag)) Then
            Mensaje("Esta orden ya fue ingresada", win) : falta = comprobante
        End If
        If falta IsNot Nothing Then falta.Focus()
        Return falta Is Nothing
    End Function

    ''' <summary>Empties the fields of the line being typed (texts, and the codes in the Tags of the text boxes).</summary>
    Public Shared Sub Limpiar(ByVal ParamArray campos() As Control)
        For Each campo In campos
            campo.Text = ""
            If TypeOf campo Is TextBox Then campo.Tag = 0
        Next
    End Sub

    ''' <summary>Deletes the line of that index after asking, and numbers the others again.</summary>
    Public Shared Sub Eliminar(ByVal lineas As DataTable, ByVal linea As Integer, ByVal titulo As String)
        If linea < 0 OrElse linea >= lineas.Rows.Count Then Exit Sub
        If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, titulo) = MsgBoxResult.Yes Then
            lineas.Rows(linea).Delete()
            lineas.AcceptChanges()
            For n As Integer = 0 To lineas.Rows.Count - 1
                lineas.Rows(n)("LIN") = n + 1
            Next
        End If
    End Sub

    ''' <summary>The quantity and the amount of the lines.</summary>
    Public Shared Sub Totales(ByVal lineas As DataTable, ByVal cantidad As TxtMoneda.TxtMoneda, ByVal total As TxtMoneda.TxtMoneda)
        cantidad.TextoSQL(lineas.Rows.Cast(Of DataRow).Sum(Function(f) CDec(f("CANTIDAD"))))
        total.TextoSQL(lineas.Rows.Cast(Of DataRow).Sum(Function(f) CDec(f("TOTAL"))))
    End Sub

End Class
End Namespace
