Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Namespace Stock
    Partial Public Class Ventas_modifica
        Inherits System.Windows.Forms.Form

        'Variavles para calculos

        Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GroupBox7.KeyPress
            Dim Tecla As Short = Asc(e.KeyChar)
            If Tecla = 13 Then TxtMoneda14.Focus()
            If Tecla = 0 Then e.Handled = True
        End Sub

        Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TxtMoneda4.Focus()
                Case Keys.Down
                    TxtMoneda6.Focus()
            End Select
        End Sub

        Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TextBox3.Focus()
                Case Keys.Down
                    TextBox6.Focus()
            End Select
        End Sub

        Private Sub NumericUpDown1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TextBox22.Focus()
                Case Keys.Down
                    TextBox22.Focus()
            End Select
        End Sub

        Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    NumericUpDown1.Focus()
                Case Keys.Down
                    NumericUpDown1.Focus()
            End Select
        End Sub

        Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
            Dim ImportePrecio As Decimal

            Dim CantidadVenta As Decimal

            Dim cant As Decimal


            If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0

            If TextBox39.Text.Equals("") = False Then
            Else

                cant = 0
                Try

                    If funcion.Validar_Tabla("CONTROLASTOCK", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo) Then
                        dr = sentVentas.Producto_Sucursal(Val(TextBox9.Tag), TextBox35.Tag)
                        CantidadVenta = TxtMoneda3.Text
                        While dr.Read
                            cant = dr.Item("cantidad")
                            If cant = 0 And STOCKNEGATIVO = 0 Then
                                dr.Close()
                                Mensajes("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                                TextBox9.Focus()
                                Exit Sub
                            End If
                            If TxtMoneda3.Text > cant And STOCKNEGATIVO = 0 Then
                                dr.Close()
                                Mensajes("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                                TextBox9.Focus()
                                Exit Sub
                            End If

                        End While
                        dr.Close()

                        If cant = 0 And STOCKNEGATIVO = 0 Then
                            Mensajes("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                            TextBox9.Focus()
                            Exit Sub
                        End If
                        If TxtMoneda3.Text > cant And STOCKNEGATIVO = 0 Then
                            Mensajes("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                            TextBox9.Focus()
                            Exit Sub
                        End If

                    End If

                    CantidadVenta = TxtMoneda3.Text


                    ImportePrecio = TxtMoneda4.Text
                    If ImportePrecio > 0 Then
                        If ClienteExento <> 1 Then
                            If TxtMoneda19.Text = 0 Then
                                TxtMoneda5.TextoSQL(Math.Round(CantidadVenta * ImportePrecio, canDecimales))
                                TxtMoneda6.Text = 0
                            Else
                                TxtMoneda5.Text = 0
                                TxtMoneda6.TextoSQL(Math.Round(CantidadVenta * ImportePrecio, canDecimales))
                            End If
                        Else
                            'no realiza el ajuste
                            TxtMoneda5.TextoSQL(Math.Round(CantidadVenta * ImportePrecio, canDecimales))
                            TxtMoneda6.Text = 0

                        End If

                    End If


                Catch ex As Exception

                Finally
                End Try
            End If


        End Sub

        Private Sub ImprimirComprobante()
            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "Desea imprimir el Comprobante " + TextBox3.Text + " - " + TextBox4.Text
            frm.ShowDialog()
            If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim nominicio As Integer
                While nomImpresora = ""
                    Mensajes("No ha seleccionado una impresora")
                    nominicio = MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante")
                    If nominicio = MsgBoxResult.Ok Then
                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                        Dim obj As New PrintDocument
                        obj.PrinterSettings.PrinterName = nomImpresora
                        If Not obj.PrinterSettings.IsValid Then
                            Mensajes("La impresora especificada no es válida")
                            nomImpresora = ""
                        End If
                        obj.Dispose()
                    Else
                        Exit While
                    End If
                End While
                If nomImpresora = "" Then
                    Mensajes("Comprobante no impreso")
                Else
                    Mensajes("Imprimiendo Comprobante")
                    If TipoImpresion = "Ticket" Then
                        Dim sDescripcion As String
                        sDescripcion = TextBox13.Text
                        informe.ImprimirBoletaVenta(nomImpresora, Val(TextBox1.Text),
                                    SucCodigo, DesCobrador, CANDECIMALESIMPORTE, EmpCodigo, "0", PuertoTicket, NroTimbrado, FechaValidez, FechaValidezInicio, " ", "")
                    ElseIf TipoImpresion = "Factura" Then
                        Impfactura(nomImpresora)
                    End If
                End If

            Else
                Mensajes("Comprobante no impreso")

            End If
            frm.Dispose()
        End Sub

        Public Sub Impfactura(ByVal nomImpresora As String)
            reporte = New Reportes.impFactura

            'en Nombre informe se pasa la funcion con la consulta que me trae los datos 
            Dim nombreinforme As ArrayList
            nombreinforme = informe.ImpfacturaConcel(TextBox1.Text, canDecimales, TARJETAS, SIMCARD, ESN, CARGAEXPRES)
            reporte.SetDataSource(nombreinforme)

            reporte.PrintOptions.PrinterName = nomImpresora

            Try
                reporte.PrintToPrinter(1, False, 0, 0)
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
            reporte.Close()
            reporte.Dispose()
            Mensajes("Imprimiendo Factura...")

        End Sub

        Public Sub ControlCargaAjustes()

            Ver = New VerInformes

            reporte = New Reportes.impFactura

            Dim nombreinforme As ArrayList
            nombreinforme = informe.ImpfacturaConcel(TextBox1.Text, canDecimales, TARJETAS, SIMCARD, ESN, CARGAEXPRES)
            reporte.SetDataSource(nombreinforme)

            Ver.MyCrystalReportViewer1.DisplayGroupTree = False
            Ver.MyCrystalReportViewer1.ReportSource = reporte
            Ver.WindowState = FormWindowState.Maximized

            Ver.Show()
        End Sub

        Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
            BuscarXNumero()
        End Sub

        Public Sub buscar()

            MdBuscador.Buscar_Tabla("PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA INNER JOIN RUBRO R ON P.CODRUBRO = R.CODRUBRO", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Productos", "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA =", "", "", "RTRIM(L.DESLINEA)", "Linea", "RTRIM(R.DESRUBRO)", "Rubro", "", "", "", "", TextBox6.Text.Trim)


            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox9.Tag = MdBuscador.Campo_clave_tablas
                TextBox9.Text = MdBuscador.Campo_numero_tablas

            End If
        End Sub

        Public Sub BuscarXNumero()


            If UsuNivel = 1 Then
                MdBuscador.Buscar_Tabla("VENTAS V INNER JOIN CLIENTES C ON V.CODCLIENTE= C.CODCLIENTE INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE ", "RTRIM(V.NUMVENTA) + ' - ' + TC.NUMTIPOCOMPRO", "V.CODVENTA", "CONVERT(VARCHAR(10),V.FECHAVENTA,103)", "Buscar Ventas", "V.ESTADO <> 5 AND V.CODEMPRESA = ", "", "", "TC.DESCOMPROBANTE", "Comprobante", "CASE V.MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END", "MODALIDAD", "", "", "", "", "")

            Else

                MdBuscador.Buscar_Tabla("VENTAS V INNER JOIN CLIENTES C ON V.CODCLIENTE= C.CODCLIENTE INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE ", "RTRIM(V.NUMVENTA) + ' - ' + TC.NUMTIPOCOMPRO", "V.CODVENTA", "CONVERT(VARCHAR(10),V.FECHAVENTA,103)", "Buscar Ventas", "V.ESTADO <> 5  AND V.CODSUCURSAL = " & SucCodigo & " AND V.CODEMPRESA = ", "", "", "TC.DESCOMPROBANTE", "Comprobante", "CASE V.MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END", "MODALIDAD", "", "", "", "", "")

            End If

            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox1.Text = MdBuscador.Campo_clave_tablas
                AsignarDataBindsBuscar(Val(TextBox1.Text))
                CargarDatos = True
            End If


        End Sub

        Public Function SugerirPrecio(ByVal CodProducto As Long, ByVal CodSucursal As Long, ByVal CodPrioridad As Long) As Decimal
            Dim CodMoneda As Long
            Dim i As Integer
            detPrecio = sentVentas.PreciosProducto(CodProducto, EmpCodigo)

            SugerirPrecio = 0
            Dim im As Decimal
            Dim mLocal As Decimal
            Dim mOficial As Decimal


            For xx = 1 To 9

                RetornarPrioridad = 0
                For i = 0 To detPrecio.Rows.Count - 1 Step 1

                    CodMoneda = detPrecio.Rows(i)("CODMONEDA")
                    DecimalPrecio(CodMoneda)
                    CotizacionMonedaPrecio(CodMoneda)

                    txtPrecio.Text = detPrecio.Rows(i)("PRECIOVENTA")
                    txtPrecio.TextoSQL(txtPrecio.Text)

                    im = txtPrecio.Text 'Importe SIN COTIZAR EN EN EL MONEDA DE LA LISTA
                    RetornarPrioridad = 0
                    Select Case xx
                        Case 1
                            If detPrecio.Rows(i)("CODSUCURSAL") = TextBox35.Tag And detPrecio.Rows(i)("CODPRIORIDAD") = CodPrioridad Then
                                txtPrecio.Text = detPrecio.Rows(i)("PRECIOVENTA")
                                txtPrecio.TextoSQL(txtPrecio.Text)
                                SugerirPrecio = txtPrecio.Text
                                RetornarPrioridad = detPrecio.Rows(i)("CODPRIORIDAD")
                                xx = 9
                                GoTo Salir
                            End If
                        Case 2
                            If detPrecio.Rows(i)("CODSUCURSAL") = TextBox17.Tag And detPrecio.Rows(i)("CODPRIORIDAD") = CodPrioridad Then
                                txtPrecio.Text = detPrecio.Rows(i)("PRECIOVENTA")
                                txtPrecio.TextoSQL(txtPrecio.Text)
                                SugerirPrecio = txtPrecio.Text
                                RetornarPrioridad = detPrecio.Rows(i)("CODPRIORIDAD")
                                xx = 9
                                GoTo Salir
                            End If
                        Case 3
                            If detPrecio.Rows(i)("CODMONEDA") = TextBox6.Tag And detPrecio.Rows(i)("CODPRIORIDAD") = CodPrioridad Then
                                txtPrecio.Text = detPrecio.Rows(i)("PRECIOVENTA")
                                txtPrecio.TextoSQL(txtPrecio.Text)
                                SugerirPrecio = txtPrecio.Text
                                RetornarPrioridad = detPrecio.Rows(i)("CODPRIORIDAD")
                                xx = 9
                                GoTo Salir
                            End If
                        Case 4
                            If detPrecio.Rows(i)("CODPRIORIDAD") = CodPrioridad Then
                                txtPrecio.Text = detPrecio.Rows(i)("PRECIOVENTA")
                                txtPrecio.TextoSQL(txtPrecio.Text)

                                mLocal = TxtMoneda1.Text
                                mOficial = TxtMoneda24.Text
                                'Moneda de Venta
                                txtPrecio.Text = Math.Round((im * mOficial) / mLocal, canDecimales)

                                SugerirPrecio = txtPrecio.Text
                                RetornarPrioridad = detPrecio.Rows(i)("CODPRIORIDAD")
                                xx = 9
                                GoTo Salir
                            End If
                        Case 5
                            If detPrecio.Rows(i)("CODMONEDA") = TextBox6.Tag Then
                                txtPrecio.Text = detPrecio.Rows(i)("PRECIOVENTA")
                                txtPrecio.TextoSQL(txtPrecio.Text)
                                SugerirPrecio = txtPrecio.Text
                                RetornarPrioridad = detPrecio.Rows(i)("CODPRIORIDAD")
                                xx = 9
                                GoTo Salir
                            End If
                        Case 6
                            If detPrecio.Rows(i)("CODMONEDA") = TextBox15.Tag Then
                                mLocal = TxtMoneda1.Text
                                mOficial = TxtMoneda24.Text
                                txtPrecio.Text = Math.Round((im * mOficial) / mLocal, canDecimales)
                                SugerirPrecio = txtPrecio.Text
                                RetornarPrioridad = detPrecio.Rows(i)("CODPRIORIDAD")
                                xx = 9
                                GoTo Salir
                            End If
                        Case 7
                            If detPrecio.Rows(i)("CODMONEDA") = TextBox16.Tag Then
                                mLocal = TxtMoneda1.Text
                                mOficial = TxtMoneda24.Text
                                txtPrecio.Text = Math.Round((im * mOficial) / mLocal, canDecimales)
                                SugerirPrecio = txtPrecio.Text
                                RetornarPrioridad = detPrecio.Rows(i)("CODPRIORIDAD")
                                xx = 9
                                GoTo Salir
                            End If
                        Case 8
                            If detPrecio.Rows(i)("CODTIPOCLIENTE") = Val(TextBox11.Text) Then
                                mLocal = TxtMoneda1.Text
                                mOficial = TxtMoneda24.Text
                                txtPrecio.Text = Math.Round((im * mOficial) / mLocal, canDecimales)
                                SugerirPrecio = txtPrecio.Text
                                RetornarPrioridad = detPrecio.Rows(i)("CODPRIORIDAD")
                                xx = 9
                                GoTo Salir
                            End If

                        Case 9
                            mLocal = TxtMoneda1.Text
                            mOficial = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round((im * mOficial) / mLocal, canDecimales)
                            SugerirPrecio = txtPrecio.Text
                            RetornarPrioridad = detPrecio.Rows(i)("CODPRIORIDAD")
                    End Select
                Next
Salir:
            Next

        End Function

        Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
            Dim Tecla As Short = Asc(e.KeyChar)
            Dim c As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & vbCr & " *"
            If InStr(c, Chr(Tecla)) = 0 Then Tecla = 0
            If Tecla = 13 Then TextBox3.Focus()
            If Tecla = 42 Then

                MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox17.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox17.Text = MdBuscador.Campo_numero_tablas
                    Label31.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If

            If Tecla = 0 Then e.Handled = True
        End Sub

        Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TextBox18.Focus()
                Case Keys.Down
                    TextBox3.Focus()
            End Select
        End Sub

        Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
            If cmdGrabar.Enabled = True Then
                If TextBox17.Text.Length = 0 Then Exit Sub

                Label31.Text = ""
                TextBox17.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)

                If TextBox17.Tag = 0 Then
                    Mensajes("Codigo no existe...Verifique!!!")
                    TextBox17.Focus()
                Else
                    Label31.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)
                End If
            End If
        End Sub

    End Class
End Namespace
