Namespace Stock
''' <summary>
''' What the table screens share: the list of a table in the report viewer, and the boxes where
''' the number of a row of another table is typed.
''' </summary>
Module Pantallas

    ''' <summary>
    ''' Shows the list of a table screen (SentInformes.Informes.inf*) through the infLinea layout,
    ''' as the Rutas screen does.
    ''' </summary>
    Public Sub VerListado(ByVal datos As DataSet)
        Ver = New VerInformes
        reporte = New infLinea
        reporte.SetDataSource(datos)
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' The box takes the number of a row of the table (columns: description, code, number); when
    ''' it is left, the row's code goes to its Tag (0 when there is none) and its description to the
    ''' label. '*' opens the search of the table.
    ''' </summary>
    Public Sub Vincular(ByVal caja As TextBox, ByVal etiqueta As Label, ByVal tabla As String, ByVal descripcion As String, ByVal codigo As String, ByVal numero As String, ByVal titulo As String)
        caja.Tag = 0
        AddHandler caja.KeyPress,
            Sub(sender As Object, e As KeyPressEventArgs)
                If e.KeyChar <> "*"c Then Exit Sub
                e.Handled = True
                Buscar_Tabla(tabla, descripcion, codigo, numero, titulo)
                If Val(Campo_clave_tablas) = 0 Then Exit Sub
                caja.Tag = Campo_clave_tablas
                caja.Text = Campo_numero_tablas
                etiqueta.Text = Campo_descripcion_tablas
            End Sub
        AddHandler caja.Validated,
            Sub()
                caja.Tag = If(caja.Text.Trim = "", 0, funcion.Validar_Tabla(codigo, tabla, numero, caja.Text.Trim, EmpCodigo))
                etiqueta.Text = If(Val(caja.Tag) = 0, "", funcion.Descripcion_Tabla(descripcion, tabla, codigo, caja.Tag, EmpCodigo))
            End Sub
    End Sub
End Module
End Namespace
