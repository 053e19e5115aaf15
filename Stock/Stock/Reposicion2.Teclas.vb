Namespace Stock
Partial Public Class Reposicion2
    Inherits System.Windows.Forms.Form


    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                If manejavenc = 1 Then Fecha3.Focus() Else TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox1, Label2, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label3, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)

        If TextBox2.Tag = TextBox1.Tag Then
            Mensaje("Sucursal Destino tiene que ser diferente a la Sucursal Origen", WinPopup1)
            TextBox2.Text = ""
            TextBox2.Tag = ""
            Label3.Text = ""
            TextBox2.Focus()
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Dim impPred As Drawing.Printing.PrintDocument
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label5, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled = True And TextBox3.ReadOnly = False Then
            If Not TextBox3.Tag = 0 Then
                nomImpresora = ""
                Try
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    If cmdGrabar.Text = "&Grabar" Then
                        If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) = True Then
                            TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                        Else
                            TextBox4.Text = ""
                        End If
                        If TextBox4.Text <> "" Then
                            TextBox4.Text = Val(TextBox4.Text) + 1
                            If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                                TextBox4.Text = ""
                            End If
                        End If
                    End If
                Catch ex As Exception
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label5.Text = ""
                    TextBox4.Text = ""
                Finally
                    If TextBox4.Text = "" Then
                        Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                        nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label5.Text = ""
                        TextBox4.Text = ""
                        TextBox3.Focus()
                    Else
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                        Else
                            impPred = New Drawing.Printing.PrintDocument
                            impPred.PrinterSettings.PrinterName = nomImpresora

                            If Not impPred.PrinterSettings.IsValid Then
                                Mensaje("La impresora especificada no es válida", WinPopup1)
                                nomImpresora = ""
                            End If
                            impPred.Dispose()
                        End If
                    End If
                End Try
            Else
                nomImpresora = ""
                TextBox4.Text = ""
            End If
        End If
    End Sub

    Private Sub _Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Dim cant As Integer
        'BUSCO LA FECHA DE ACUERDO A LOS DIAS DE VENTAS
        Mensaje(Fecha1.Mensaje, WinPopup1)
        If Not IsDate(Fecha1.Text) Then Exit Sub
        Fecha2.Text = CDate(Fecha1.Text).AddDays(-60)
        Fecha4.Text = Fecha1.Text
        cant = DateDiff("d", Fecha2.FechaCadena, Fecha4.FechaCadena)
        TextBox12.Text = cant
        If MsgBox("¿Desea agregar todas las ventas del dia?", MsgBoxStyle.OkCancel, "Reposicion") = MsgBoxResult.Ok Then
            If Val(TextBox2.Tag & "") = 0 Then
                Mensaje("Ingrese Sucursal Destino", WinPopup1)
                Exit Sub
            End If

            If funcion.ExecuteScalar("SELECT ISNULL(CODREPOSICION,0) AS CODREPOSICION FROM REPOSICION WHERE FECHAREPOSICION = '" & Fecha1.FechaCadena & "' AND SUCURSALDESTINO = " & TextBox2.Tag & "") > 0 Then
                MsgBox("Ya se grabó una Reposición con la fecha de hoy!")
                Exit Sub
            End If
            CargaVentas()
        End If
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox5, Label9, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled = True Then
            If TextBox5.Text = "" Then
                MonedaPredeterminada()
            Else
                MonedaCotizacion()
            End If
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim auxPr As Decimal
        Dim auxImp As Decimal
        Dim precio As Decimal
        Dim impuesto As Decimal

        If TextBox6.Text <> "" Then
            TextBox6.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1")
            manejavenc = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            If Val(TextBox6.Tag) <> 0 Then
                For i As Integer = 1 To detReposicion.Rows.Count

                    If EstadoDetalle = 2 And i <> Linea Then
                        If detReposicion.Rows(i - 1).Item("codigo") = TextBox6.Text Then
                            Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                            TextBox6.Focus()
                            Exit Sub
                        End If
                    ElseIf EstadoDetalle = 0 Then
                        If detReposicion.Rows(i - 1).Item("codigo") = TextBox6.Text Then
                            Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                            TextBox6.Focus()
                            Exit Sub
                        End If
                    End If
                Next
                If manejavenc = 0 Then
                    Fecha3.ReadOnly = True
                    TextBox36.ReadOnly = True
                Else
                    Fecha3.ReadOnly = False
                    TextBox36.ReadOnly = False
                End If
                dtDatos = JalvoTec.ProductoDatos(Val(TextBox6.Tag))
                TextBox7.Text = dtDatos.Rows(0).Item("DESPRODUCTO")
                TextBox7.Tag = dtDatos.Rows(0).Item("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda18.Text = CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO"))
                TxtMoneda8.Text = CDec(dtDatos.Rows(0).Item("COSTOPP"))

                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)

                precio = CDec(TxtMoneda18.Text)
                impuesto = CDec(TxtMoneda8.Text)

                If TextBox7.Tag <> TextBox5.Tag Then
                    auxPr = CDec(TxtMoneda15.Text)
                    auxImp = CDec(TxtMoneda1.Text)
                    precio = (precio * auxPr) / auxImp
                    impuesto = (impuesto * auxPr) / auxImp
                End If

                TxtMoneda4.TextoSQL(precio)
                TxtMoneda8.TextoSQL(impuesto)
            Else
                Mensaje("El codigo de producto no existe", WinPopup1)
                LimpiarDetalle()
                TextBox6.Focus()
            End If
        Else
            LimpiarDetalle()
            cmdGrabar.Focus()
        End If

    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        Dim con As Decimal
        Dim cantidad As Decimal
        Dim precio As Decimal

        If TxtMoneda3.Text = "" Or TxtMoneda4.Text = "" Then
            Exit Sub
        End If

        If Fecha2.FechaCadena <> "" And Fecha4.FechaCadena <> "" Then
            stockDias = CInt(funcion.ExecuteScalar("SELECT  * FROM [dbo].[FN_DIAS_STOCK](" & TextBox6.Tag & "," & SucCodigo & ",'" & Fecha2.FechaCadena & "','" & Fecha4.FechaCadena & "')"))
        Else
            stockDias = 0
        End If

        cantidad = CDec(TxtMoneda3.Text)
        If cmdGrabar.Enabled = True Then
            If manejavenc = 1 Then
                Dim ultima_dia As Integer
                Dim fecha As String = Fecha3.Text
                If Not IsDate(fecha) Then
                    Mensaje("Debe ingresar fecha de vencimiento", WinPopup1)
                    Fecha3.Focus()
                    Exit Sub
                End If
                Dim mm As Integer = CDate(fecha).Month
                Dim yy As Integer = CDate(fecha).Year
                ultima_dia = DateTime.DaysInMonth(yy, mm)
                Dim ultimoDiaMes As String
                ultimoDiaMes = ultima_dia & "/" & mm & "/" & yy
                con = JalvoTec.ProductoSucursalVencimiento(Val(TextBox6.Tag), TextBox1.Tag, TextBox36.Text, ultimoDiaMes)
            Else
                con = JalvoTec.ProductoSucursal(Val(TextBox6.Tag), TextBox1.Tag)
            End If


            'CARGAR EL PRECIO PARA LA REPOSICIÓN DE ACUERDO A LA UNDIDAD DEL PRODUCTO CARGADO

            precio = CDec(TxtMoneda4.Text)
            TxtMoneda5.TextoSQL(Math.Round(cantidad * precio, Candecimales))

        End If
    End Sub
    Private Sub ImprimirComprobante()
        reporte = New Reportes.imptransferencia
        reporte.SetDataSource(informe.ImpReposicion(Val(TextBox8.Text), Candecimales))
        Ver = New VerInformes
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub


End Class
End Namespace
