Namespace Stock
''' <summary>
''' Listado de Proveedores (Informes > Listados > Proveedores): the range of suppliers becomes the
''' listing's condition; Mostrar shows Reportes.infRangoProveedor with its rows.
''' </summary>
Partial Public Class RangoProveedor
    Dim condicion As String
    Dim orden As String

    Private Sub RangoProveedor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AddHandler KeyPress, AddressOf Salir
        Limpiar()
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If Asc(e.KeyChar) = 27 Then Close()
    End Sub

    ''' <summary>
    ''' The boxes of the ranges, Desde and Hasta of each: the box, its description, the table with
    ''' its description, key and number columns, and the column of the listing that it bounds.
    ''' </summary>
    Private Function Rangos() As Object()()
        Return New Object()() {
            New Object() {TextBox1, Label1, "PROVEEDOR", "LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "CODPROVEEDOR", "NUMPROVEEDOR", "PR.NUMPROVEEDOR"},
            New Object() {TextBox2, Label2, "PROVEEDOR", "LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "CODPROVEEDOR", "NUMPROVEEDOR", "PR.NUMPROVEEDOR"}}
    End Function

    Private Sub Limpiar()
        For Each rango As Object() In Rangos()
            CType(rango(0), Control).Text = ""
            CType(rango(1), Control).Text = ""
        Next
        ComboBox1.SelectedIndex = 0
        TextBox1.Focus()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Enter goes to the next box; '*' opens the search of the box's table and brings back the
    ''' number and its description.
    ''' </summary>
    Private Sub Rango_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox1.KeyPress, TextBox2.KeyPress
        If e.KeyChar = ChrW(13) Then SelectNextControl(CType(sender, Control), True, True, False, True)
        If e.KeyChar = "*"c Then
            Dim rango As Object() = Rangos().First(Function(r) r(0) Is sender)
            Buscar_Tabla(CStr(rango(2)), CStr(rango(3)), CStr(rango(4)), CStr(rango(5)), "Buscar")
            If Campo_clave_tablas <> "0" Then
                CType(sender, Control).Text = Campo_numero_tablas
                CType(rango(1), Control).Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
    End Sub

    Private Sub Rango_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated, TextBox2.Validated
        Dim rango As Object() = Rangos().First(Function(r) r(0) Is sender)
        Mensaje(funcion.descripcion_rango(CType(sender, Control), CType(rango(1), Control), CStr(rango(5)), CStr(rango(2)), CStr(rango(3)), EmpCodigo))
    End Sub

    ''' <summary>
    ''' Each Desde may not pass its Hasta; the filled boxes become the condition of the listing.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        Dim lista As Object()() = Rangos()
        condicion = ""
        For i As Integer = 0 To lista.Length - 1 Step 2
            Dim desde As Control = CType(lista(i)(0), Control)
            Dim hasta As Control = CType(lista(i + 1)(0), Control)
            Dim mensajeRango As String = funcion.validacion_rango_informe(desde, hasta)
            If mensajeRango <> "0" Then
                Mensaje(mensajeRango)
                desde.Focus()
                Exit Sub
            End If
            condicion = funcion.armar_condiciones_informe(condicion, CStr(lista(i)(6)), desde, hasta, 25, 0)
        Next
        orden = If(ComboBox1.SelectedIndex = 1, "PROVEEDOR", "NUMPROVEEDOR")
        infRangoProveedor()
    End Sub

    Private Sub infRangoProveedor()
        Ver = New VerInformes
        reporte = New Reportes.infRangoProveedor
        reporte.SetDataSource(informe.InfRangoProveedor(Label1.Text, Label2.Text, condicion, orden))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

End Class
End Namespace
