Namespace Stock
''' <summary>
''' Report screen of Informes > Productos > Control de Productos sin Movimientos: the ranges of
''' branch, product and family and the date since which a product has had no purchase, sale,
''' adjustment or transfer; Mostrar shows Informes.InfProductoSinMovimiento.
''' </summary>
Partial Public Class RangoProductoSinMovimiento
    Inherits System.Windows.Forms.Form

    Private condiciones As String = ""

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)
        Limpiar()
    End Sub

    Private Sub Limpiar()
        For Each caja As Control In {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, Label2, Label4, Label6, Label8, Label10, Label12}
            caja.Text = ""
        Next
        Fecha1.Text = Today.AddMonths(-1).ToShortDateString
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            ProductoSinMovimiento()
        End If
    End Sub

    ''' <summary>A reversed range, or no date to count from, is not shown.</summary>
    Private Function Validaciones() As Boolean
        For Each mensaje As String In {funcion.validacion_rango_informe(TextBox1, TextBox2), funcion.validacion_rango_informe(TextBox3, TextBox4),
                                       funcion.validacion_rango_informe(TextBox5, TextBox6), Fecha1.Mensaje}
            If mensaje <> "0" Then
                Principal.Mensaje(mensaje)
                Return False
            End If
        Next
        If Fecha1.FechaCadena = "" Then
            Principal.Mensaje("Debe ingresar la fecha desde la que no hubo movimientos")
            Return False
        End If
        Return True
    End Function

    ''' <summary>The ranges on the branch (S), the product (P) and its family (F).</summary>
    Private Sub ArmarCondicion()
        condiciones = funcion.armar_condiciones_informe("", "S.NUMSUCURSAL", TextBox1, TextBox2, 10, 0)
        condiciones = funcion.armar_condiciones_informe(condiciones, "P.CODIGOBARRA", TextBox3, TextBox4, 20, 0)
        condiciones = funcion.armar_condiciones_informe(condiciones, "F.NUMFAMILIA", TextBox5, TextBox6, 10, 0)
    End Sub

    Private Sub ProductoSinMovimiento()
        Ver = New VerInformes
        reporte = New Reportes.infProductoSinMovimiento
        reporte.SetDataSource(informe.InfProductoSinMovimiento(Fecha1.FechaCadena, Label2.Text, Label4.Text, condiciones))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox1, Label2, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox2, Label4, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox3, Label6, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox4, Label8, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox5, Label10, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox6, Label12, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub

End Class
End Namespace
