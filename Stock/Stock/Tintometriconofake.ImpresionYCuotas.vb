Imports Funcion
Namespace Stock
Partial Public Class Tintometriconofake
    Inherits System.Windows.Forms.Form

    Dim myDataSet2 As Object

    Private Sub ImprimirComprobanteTinto(ByVal Impresora As String, ByVal CODVENTA As String)
        Dim sentFuncion As New Funcion.Sistema
        Dim sentinfo As New SentInformes.Informes
        Dim Direccion1 As String
        Dim Direcccion As String
        Dim direccion As String
        Dim mireportecomanda As CrystalDecisions.CrystalReports.Engine.ReportDocument

        Direccion1 = sentFuncion.AppPath
        Try
            Dim nombre As String = Direccion1.Substring(Direccion1.Length - 3, 3)
            If nombre = "bin" Then
                Direccion1 = Direccion1.Substring(0, Direccion1.Length - 4)
            End If
        Finally

        End Try
        direccion = Direccion1
        direccion = direccion + "\" + nombrereport + ".rpt"
        mireportecomanda = New CrystalDecisions.CrystalReports.Engine.ReportDocument
        mireportecomanda.Load(direccion)
        Direcccion = Direccion1
        Direcccion = Direcccion + "\DsBalance.xsd"
        Try
            If Me.Tag = 1 Then
                mireportecomanda.SetDataSource(sentinfo.impFacturaNuevoFormato(Direcccion, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, CODVENTA, canDecimales, cantidadLineas))
                TextBox2.Text = TextBox2.Text

            Else
                mireportecomanda.SetDataSource(sentinfo.impFacturaNuevoFormatoContinuoTINTO(Direcccion, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, CODVENTA, canDecimales, cantidadLineas))

            End If
        Catch ex As Exception
            MsgBox("No se ha podido generar el informe")
            mireportecomanda.Close()
            mireportecomanda.Dispose()
            Exit Sub
        End Try
        Try
            mireportecomanda.PrintOptions.PrinterName = Impresora
            mireportecomanda.PrintToPrinter(1, False, 0, 0)

        Catch ex As Exception
            Mensaje("Error al imprimir comprobante")
        Finally
            mireportecomanda.Close()
            mireportecomanda.Dispose()
        End Try
    End Sub
    Public Sub Impfactura(ByVal nomImpresora As String)
        Dim sentFuncion As New Funcion.Sistema
        Dim sentinfo As New SentInformes.Informes
        Dim Direccion1 As String
        Dim Direcccion As String
        Dim direccion As String

        Direccion1 = sentFuncion.AppPath
        Try
            Dim nombre As String = Direccion1.Substring(Direccion1.Length - 3, 3)
            If nombre = "bin" Then
                Direccion1 = Direccion1.Substring(0, Direccion1.Length - 4)
            End If
        Finally

        End Try

        Mensaje("Iniciando direccionamiento")
        direccion = Direccion1
        direccion = direccion + "\" + nombrereport + ".rpt"
        Mensaje("Direccion : " & Direccion1 & "")
        Dim mireportecomanda As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        mireportecomanda.Load(direccion)
        Direcccion = Direccion1
        Direcccion = Direcccion + "\DsBalance.xsd"
        Mensaje("Direccion : " & Direcccion & "")
        If Me.Tag = 1 Then
            mireportecomanda.SetDataSource(sentinfo.impFacturaNuevoFormato(Direcccion, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox2.Tag, canDecimales, cantidadLineas))
            TextBox2.Text = TextBox2.Text

        Else
            Mensaje("Recuperando datos")
            mireportecomanda.SetDataSource(sentinfo.impFacturaNuevoFormatoContinuoTINTO(Direcccion, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox2.Tag, canDecimales, cantidadLineas))

        End If
        Try
            Mensaje("Imprimiendo en " & nomImpresora & "")
            mireportecomanda.PrintOptions.PrinterName = nomImpresora
            mireportecomanda.PrintToPrinter(1, False, 0, 0)

        Catch ex As Exception
            MsgBox("Error al imprimir comprobante error : " & ex.ToString)
        Finally
            mireportecomanda.Close()
            mireportecomanda.Dispose()
        End Try
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Dim ven As Long
        Dim codcomp As Long

        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then
                If TextBox2.Text.Length > 0 Then
                    codcomp = TextBox13.Tag
                    ven = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", " NUMVENTA ", TextBox2.Text, EmpCodigo & " and FECHAVENTA > cast('31/03/2013 23:59:59 ' as datetime) and CODSUCURSAL = " & SucCodigo & "  and CODCOMPROBANTE = " & codcomp & " ", "")
                    If ven = 0 Then
                        Mensaje("Codigo nuevo")
                    Else
                        If cmdGrabar.Text = "&Grabar" Then
                            TextBox1.Text = ven
                            If cmdGrabar.Enabled = True Then
                                MessageBox.Show("Comprobante ya existe para este Año." & vbCrLf & "Verifique Rango de Comprobante.")
                                TextBox2.Focus()
                            End If
                        End If
                    End If
                Else
                    Mensaje("Debe ingresar un numero de comprobante")
                    TextBox2.Focus()
                End If
            End If
        Else
            'BUSCAR
            If TextBox2.Text.Length > 0 Then
                If TextBox13.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    TextBox13.Focus()
                    Exit Sub
                End If

                codcomp = TextBox13.Tag

                TextBox2.Text = TextBox2.Text.ToUpper
                ven = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox2.Text, EmpCodigo & "  AND CODSUCURSAL = " & SucCodigo & "  AND CODCOMPROBANTE = " & codcomp & " ", "")
                TextBox1.Text = ven
                If ven = 0 Then
                    Mensaje("Comprobante no Existe!!!")
                End If
            End If
        End If

    End Sub

    Private Function GeneraCuotas()
        myDataSet2 = New DataSet
        MakeTableFpago()
        Limpiardetallepago()

        Dim column, canCuo As Int32
        Dim ima, impTotalOri, impTotal As Decimal
        Dim fechaCuo As Date
        Dim Imp As Decimal

        canCuo = System.Convert.ToInt32(NumericUpDown1.Value)
        fechaCuo = CDate(TextBox22.Text)
        Linea_2 = 0
        EstadoDetalle2 = 0
        frecuencia = TextBox26.Text
        If TxtMoneda7.Text = "" Then TxtMoneda7.Text = "0"
        If canCuo = 0 Then
            ima = TxtMoneda7.Text
        Else
            impTotalOri = TxtMoneda7.Text
            ima = Math.Round(impTotalOri / canCuo, canDecimales)
        End If
        If canCuo = 0 Then
            For column = 0 To canCuo
                TxtMoneda16.Text = column
                TxtMoneda13.Text = ima
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = CStr(fechaCuo)
                fechaCuo = fechaCuo.AddDays(CType(frecuencia, Double))
                impTotal += ima
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = 1
        Else
            For column = 1 To canCuo
                TxtMoneda16.Text = column
                TxtMoneda13.Text = ima
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = CStr(fechaCuo)
                fechaCuo = fechaCuo.AddDays(CType(frecuencia, Double))
                impTotal += ima
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = canCuo
        End If

        If impTotal > 0 Then
            Dim totalfac As Decimal = TxtMoneda7.Text
            If impTotal = totalfac Then
            Else
                If impTotal > totalfac Then
                    imp = detCobranza.Rows.Item(canCuo - 1).Item("Importe")
                    TxtMoneda13.Text = imp - (impTotal - totalfac)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows.Item(canCuo - 1).Item("Importe") = TxtMoneda13.Text
                Else
                    imp = detCobranza.Rows.Item(canCuo - 1).Item("Importe")
                    TxtMoneda13.Text = imp + (totalfac - impTotal)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows.Item(0).Item("Importe") = TxtMoneda13.Text
                End If
                impTotal = 0
                For column = 1 To canCuo
                    imp = detCobranza.Rows.Item(column - 1).Item("Importe")
                    impTotal += imp
                Next
            End If
        End If

        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        TxtMoneda14.Text = impTotal
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)

    End Function
    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = ""

        TxtMoneda13.Text = ""

        TextBox25.Text = ""

    End Sub
    Private Function MakeDataSetCobranza()
        If myDataSet2.Tables.Contains("detCobranza") = False Then myDataSet2.Tables.Add(detCobranza)
        If EstadoDetalle2 = 2 Then 'editando
            detCobranza.Rows(Linea_2 - 1).Item("Cuota") = TxtMoneda16.Text

            detCobranza.Rows(Linea_2 - 1).Item("Importe") = TxtMoneda13.Text

            detCobranza.Rows(Linea_2 - 1).Item("Vencimiento") = TextBox25.Text

            Linea_2 = 0
            EstadoDetalle2 = 0

        Else
            Dim i As Integer = detCobranza.Rows.Count + 1
            Dim row As DataRow
            row = detCobranza.NewRow
            row.Item("Lin") = i
            detCobranza.Rows.Add(row)

            detCobranza.Rows(i - 1).Item("Cuota") = TxtMoneda16.Text

            detCobranza.Rows(i - 1).Item("Importe") = TxtMoneda13.Text

            detCobranza.Rows(i - 1).Item("Vencimiento") = TextBox25.Text

        End If

    End Function
    Private Function MakeDataStyleCobranza()
        Dim TableStyle As New DataGridTableStyle
        Dim c1 As DataGridTextBoxColumn

        TableStyle.MappingName = "detCobranza"
        TableStyle.AlternatingBackColor = Color.LightGray


        c1 = New DataGridTextBoxColumn
        c1.MappingName = "Lin"
        c1.HeaderText = "Lin"
        c1.Width = 0
        TableStyle.GridColumnStyles.Add(c1)
        c1 = New DataGridTextBoxColumn
        c1.MappingName = "Cuota"
        c1.HeaderText = "Cuota"
        c1.Width = 50
        TableStyle.GridColumnStyles.Add(c1)

        c1 = New DataGridTextBoxColumn
        c1.MappingName = "Importe"
        c1.HeaderText = "Importe"
        c1.Width = 100
        TableStyle.GridColumnStyles.Add(c1)

        c1 = New DataGridTextBoxColumn
        c1.MappingName = "Vencimiento"
        c1.HeaderText = "Vencimiento"
        c1.Width = 100
        TableStyle.GridColumnStyles.Add(c1)

        TableStyle.SelectionBackColor = Color.PaleGreen

        DgCuotas.ReadOnly = True
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(TableStyle)

    End Function

    Private Sub btnRefrescarSaldoCliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefrescarSaldoCliente.Click
        TextBox4_Validated(Nothing, Nothing)
    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged
        If TextBox16.Text = "001" Then
            RadioButton1.Checked = True
        ElseIf TextBox16.Text = "002" Then
            RadioButton2.Checked = True
        End If
    End Sub

    Private Sub TextBox16_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.LostFocus
        TextBox4.Focus()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Dim validacionEstados As String = sentFuncion.Descripcion_Tabla("ESTADOSET", "VENTASDE", "CODVENTA = " & CLng(Val(TextBox1.Text)) & "-----------", 1, EmpCodigo).ToLower
            If validacionEstados = "aprobado" Then
                Mensaje("Se esta enviando el correo...")
                Button1.Enabled = False
                Dim facturar As New FacturacionElectronica.VentaDE(EmpCodigo)
                facturar.DocumentoAprobado(sentFuncion.Descripcion_Tabla("CDC", "VENTASDE", "CODVENTA = " & CLng(Val(TextBox1.Text)) & "-----------", 1, EmpCodigo))
                Button1.Enabled = True
            Else
                Mensaje("El comprobante aun no esta con un estadO APROBADO, intente enviarlo una vez que este aprobado")
            End If
        Catch ex As Exception
            Button1.Enabled = True
            Mensaje("No se ha podido enviar el correo: " & ex.Message)
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As System.EventArgs) Handles Button2.Click
        Dim codComp As String
        Dim nomImp, mensaImp, MensajeImp As String
        codComp = sentFuncion.Descripcion_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", TextBox2.Tag, EmpCodigo)
        nomImp = sentFuncion.ExecuteScalar("SELECT impresora3 from detpc where codcomprobante = " & codComp & " And IP = '" & IpMaquina & "' ")
        If nomImp = "" Then
            mensaImp = "No se ha encontrado la impresora 3.." & vbNewLine & "Comprobante = " & codComp & vbNewLine & "Maquina = " & IpMaquina & vbNewLine & "Venta = " & TextBox2.Text & " - " & TextBox2.Tag & vbNewLine & nomImp & ""
            MsgBox(mensaImp)
        Else
            Mensaje("Impresora " & nomImp & " encontrada ")
        End If
        Try
            Impfactura(nomImp)
        Catch ex As Exception
            MensajeImp = ex.ToString
            Mensaje("Verificar impresora 3  " & MensajeImp & " ")
        End Try

        Nuevo()
    End Sub


    Private Sub TextBox27_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox27.TextChanged

    End Sub

    Private Sub TextBox27_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox27.Validated
        If cmdGrabar.Enabled = True Then

            If TextBox27.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar el Código de Ruta")
                Exit Sub
            End If

            If detVentas.Rows.Count <> 0 Then
                Mensaje("No puede modificar  una vez cargado el detalle")
                TextBox27.Text = "001"
            End If

            Label52.Text = ""
            TextBox27.Tag = sentFuncion.Validar_Tabla("CODRUTA", "RUTAS", "NUMRUTA", TextBox27.Text, EmpCodigo, "")
            If TextBox27.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                Dim descli As String = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox27.Text, EmpCodigo)
                Label52.Text = descli
            End If
        End If
    End Sub

    Private Sub TextBox27_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox27.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox15.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox27.Tag = Campo_clave_tablas
                TextBox27.Text = Campo_numero_tablas
                Label52.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox28_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox28.TextChanged

    End Sub

    Private Sub TextBox28_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox15.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla_Ultimo("TIPOFORMACOBRO", "DESFORCOBRO", "CODFORCOBRO", "NUMFORCOBRO", "Tipo Forma de Cobro", "CAJA = 1 And CODFORCOBRO In (1, 3, 2, 7, 9, 10) /* CODFORCOBRO Not In (4,5,6,8)*/ And CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox28.Tag = Campo_clave_tablas
                    Label56.Text = Campo_descripcion_tablas
                    TextBox28.Text = Campo_numero_tablas

                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub



    Private Sub TextBox28_Validated(sender As Object, e As System.EventArgs) Handles TextBox28.Validated
        Dim iMaCh As Short

        If cmdGrabar.Enabled = True Then

            If RadioButton1.Checked = True Or TextBox16.Text = "001" Then
                If TextBox28.Text.Trim = "" Then
                    Mensaje("DEBE INDICAR LA FORMA DE PAGO DEL CLIENTE!!!")
                    TextBox28.Focus()
                    Exit Sub
                End If
            End If

            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox28, Label56, "CODFORCOBRO", "TIPOFORMACOBRO", "DESFORCOBRO", "CAJA = 1 And NUMFORCOBRO", EmpCodigo))

            If TextBox28.Text = "CHE" Then
                iMaCh = sentFuncion.Validar_Tabla("MANEJACHEQUE", "CLIENTES", "CODCLIENTE", TextBox4.Tag, EmpCodigo, "")
                If iMaCh <> 1 Then
                    Mensaje("EL CLIENTE NO OPERA CON CHEQUES VERIFIQUE!!!")
                    TextBox28.Text = ""
                    TextBox28.Tag = 0
                    Label56.Text = ""
                    TextBox28.Focus()
                    Exit Sub
                End If
            ElseIf TextBox28.Text = "DIFER" Then
                iMaCh = sentFuncion.Validar_Tabla("MANEJACHEQUE", "CLIENTES", "CODCLIENTE", TextBox4.Tag, EmpCodigo, "")
                If iMaCh <> 1 Then
                    Mensaje("EL CLIENTE NO OPERA CON CHEQUES VERIFIQUE!!!")
                    TextBox28.Text = ""
                    TextBox28.Tag = 0
                    Label56.Text = ""
                    TextBox28.Focus()
                    Exit Sub
                End If
            ElseIf TextBox28.Text = "ECHE" Then
                iMaCh = sentFuncion.Validar_Tabla("MANEJACHEQUE", "CLIENTES", "CODCLIENTE", TextBox4.Tag, EmpCodigo, "")
                If iMaCh <> 1 Then
                    Mensaje("EL CLIENTE NO OPERA CON CHEQUES VERIFIQUE!!!")
                    TextBox28.Text = ""
                    TextBox28.Tag = 0
                    Label56.Text = ""
                    TextBox28.Focus()
                    Exit Sub
                End If
            End If
            bloqueado = sentFuncion.Validar_Tabla("ISNULL(BLOQUEADO,0)", "CLIENTES", "CODCLIENTE", TextBox4.Tag, EmpCodigo, "")
            If bloqueado = 1 Then


                If TextBox28.Text <> "CHE" Then
                    If TextBox28.Text <> "EFE" Then 'efectivo
                        If TextBox28.Text <> "ECHE" Then
                            MsgBox("Este cliente solo puede pagar con Efectivo o cheque al dia", MsgBoxStyle.Information, "Cliente bloqueado")
                            TextBox28.Text = ""
                            TextBox28.Tag = 0
                            Label56.Text = ""
                            TextBox28.Focus()
                        End If
                    End If
                End If
            End If



        Else


        End If

    End Sub


    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub cmdImpBorrador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImpBorrador.Click
        BuscarHistorial()
    End Sub

End Class
End Namespace
