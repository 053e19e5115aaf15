Namespace Stock
''' <summary>
''' Control de Carga de Ventas con criterios de ordenación (Informes > Ventas): the sales in force
''' of the range of branches and of dates (textbox11, textbox12), listed as Control de Carga de
''' Ventas in the order of up to five criteria chosen in ComboBox1..5 (cmdLimpiar1..5 clear each).
''' </summary>
Partial Public Class ControlCargaVentaOrdenada
    Dim condicion As String

    ''' <summary>The criteria of the combos and the columns of the listing that they order by.</summary>
    Private ReadOnly columnasOrden As New Dictionary(Of String, String) From {
        {"Fecha", "V.FECHAVENTA"}, {"Comprobante", "TC.DESCOMPROBANTE, V.NUMVENTA"}, {"Cliente", "CL.APELLIDO, CL.NOMBRE"},
        {"Vendedor", "VE.DESVENDEDOR"}, {"Sucursal", "S.DESSUCURSAL"}, {"Total", "V.TOTALVENTA"}}

    Private Sub ControlCargaVentaOrdenada_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        For Each combo As ComboBox In Criterios()
            combo.DropDownStyle = ComboBoxStyle.DropDownList
            combo.Items.Clear()
            combo.Items.AddRange(columnasOrden.Keys.ToArray())
        Next
        Limpiar()
    End Sub

    Private Sub Limpiar()
        For Each combo As ComboBox In Criterios()
            combo.SelectedIndex = -1
        Next
        ComboBox1.SelectedIndex = 0
        txtNumSucursalDesde.Text = "" : txtNumSucursalHasta.Text = ""
        lblDescripSucursalDesde.Text = "" : lblDescripSucursalHasta.Text = ""
        textbox11.Text = Format(New Date(Today.Year, Today.Month, 1), "dd/MM/yyyy")
        textbox12.Text = Format(Today, "dd/MM/yyyy")
    End Sub

    ''' <summary>The combos of the criteria, first to fifth.</summary>
    Private Function Criterios() As ComboBox()
        Return {ComboBox1, ComboBox2, ComboBox3, ComboBox4, ComboBox5}
    End Function

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar1.Click, cmdLimpiar2.Click, cmdLimpiar3.Click, cmdLimpiar4.Click, cmdLimpiar5.Click
        Criterios()(Array.IndexOf({cmdLimpiar1, cmdLimpiar2, cmdLimpiar3, cmdLimpiar4, cmdLimpiar5}, sender)).SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' '*' opens the search of branches and brings back the number and its description.
    ''' </summary>
    Private Sub Sucursal_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtNumSucursalDesde.KeyPress, txtNumSucursalHasta.KeyPress
        If e.KeyChar = "*"c Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar")
            If Campo_clave_tablas <> "0" Then
                CType(sender, Control).Text = Campo_numero_tablas
                If sender Is txtNumSucursalDesde Then lblDescripSucursalDesde.Text = Campo_descripcion_tablas Else lblDescripSucursalHasta.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
    End Sub

    Private Sub Sucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalDesde.Validated, txtNumSucursalHasta.Validated
        Dim descripcion As Control = If(sender Is txtNumSucursalDesde, lblDescripSucursalDesde, lblDescripSucursalHasta)
        Mensaje(funcion.descripcion_rango(CType(sender, Control), descripcion, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    ''' <summary>
    ''' The branches and dates become the condition; the chosen criteria, in their order and each
    ''' once, the order of the listing (the date and number of the sale when none is chosen).
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        Dim mensajeRango As String = funcion.validacion_rango_informe(txtNumSucursalDesde, txtNumSucursalHasta)
        If mensajeRango <> "0" Then
            Mensaje(mensajeRango)
            Exit Sub
        End If
        condicion = funcion.armar_condiciones_informe("", "S.NUMSUCURSAL", txtNumSucursalDesde, txtNumSucursalHasta, 25, 0)
        condicion = funcion.armar_condiciones_informe(condicion, "V.FECHAVENTA", textbox11, textbox12, 10, 1)
        Dim orden As New List(Of String)
        For Each combo As ComboBox In Criterios()
            If combo.SelectedItem IsNot Nothing AndAlso Not orden.Contains(columnasOrden(CStr(combo.SelectedItem))) Then orden.Add(columnasOrden(CStr(combo.SelectedItem)))
        Next
        orden.Add("V.FECHAVENTA, V.NUMVENTA")
        Ver = New VerInformes
        reporte = New Reportes.infControlCargaVenta
        reporte.SetDataSource(informe.InfControlCargaVenta(lblDescripSucursalDesde.Text, lblDescripSucursalHasta.Text, "", "", "", "", textbox11.Text, textbox12.Text, condicion, String.Join(", ", orden)))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

End Class
End Namespace
