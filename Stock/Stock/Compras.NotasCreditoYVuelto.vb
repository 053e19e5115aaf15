#Region "IMPORTACIONES ESPACIOS"
Imports System.Data

Imports Funcion

#End Region
Namespace stock
Partial Public Class Compras
    Inherits System.Windows.Forms.Form

#Region "DECLARACION DE VARIABLES"

#End Region

#Region "FUNCIONES Y PROCEDIMIENTOS"
    Sub MakeDatasetNotaCredito()
        Dim elemento As DataRow
        Dim x As Integer
        Dim y As Integer

        If modificarNotaCredito = True Then

            For x = 0 To dtNotaCredito.Rows.Count - 1

                If detFormaPago.Rows(lineaPago)("LIN") = dtNotaCredito.Rows(x)("Linea") Then
                    dtNotaCredito.Rows(x)("Numero") = NumNotaCredito

                    Exit For
                End If

            Next
        Else

            y = dtNotaCredito.Rows.Count + 1
            elemento = dtNotaCredito.NewRow
            elemento("Linea") = lineaPago
            dtNotaCredito.Rows.Add(elemento)
            dtNotaCredito.Rows(y - 1)("Linea") = lineaPago
            dtNotaCredito.Rows(y - 1)("Numero") = NumNotaCredito
        End If

    End Sub

    Private Sub MakeStyleNotaCredito()
        Dim MyGrid As New DataGridTableStyle
        Dim result As DataGridTextBoxColumn
        MyGrid.MappingName = "dtNotaCredito"
        MyGrid.AlternatingBackColor = Color.LightGray

        result = New DataGridTextBoxColumn
        result.MappingName = "Linea"
        result.HeaderText = "Linea"
        result.Width = 0
        MyGrid.GridColumnStyles.Add(result)

        result = New DataGridTextBoxColumn
        result.MappingName = "Numero"
        result.HeaderText = "Numero"
        result.Width = 300
        MyGrid.GridColumnStyles.Add(result)
        MyGrid.SelectionBackColor = Color.PaleGreen

        dgNotaCredito.ReadOnly = True
        dgNotaCredito.TableStyles.Clear()
        dgNotaCredito.TableStyles.Add(MyGrid)
    End Sub

    Private Sub AgregarNotaCredito()
        Dim x As Integer

        If TextBox33.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage5
            Mensaje("Ingrese un Numero")
            aceptar = False
            TextBox33.Focus()
            Exit Sub
        Else
            NumNotaCredito = TextBox33.Text
        End If
        For x = 0 To dtNotaCredito.Rows.Count - 1
            If modificarNotaCredito = True AndAlso detFormaPago.Rows(lineaPago)("LIN") = dtNotaCredito.Rows(x)("Linea") Then Continue For
            If NumNotaCredito = dtNotaCredito.Rows(x)("Numero") Then
                TabControl1.SelectedTab = TabPage5
                Mensaje("Ya ha ingresado este Número")
                aceptar = False
                TextBox33.Focus()
                Exit Sub
            End If
        Next
        LimpiarNotaCredito()
        MakeDatasetNotaCredito()
        MakeStyleNotaCredito()

        MostrarDataGridFormaPago()
    End Sub
    Private Sub EliminaNotaCredito()
        Dim y As Integer
        Dim Linea As Integer

        Linea = CInt(detFormaPago.Rows(lineaPago)("LIN"))
        For y = 0 To dtNotaCredito.Rows.Count - 1
            If dtNotaCredito.Rows(y).Item("Linea") = Linea Then
                dtNotaCredito.Rows(y).Delete()
                Exit For
            End If
        Next
    End Sub
    Private Sub SeleccionaNotaCredito()
        Dim filaNota As DataRow = dtNotaCredito.Rows.Find(detFormaPago.Rows(lineaPago)("LIN"))
        TextBox33.Text = filaNota("Numero")
    End Sub

    Private Sub CalcularVuelto()

        If RadioButton1.Checked = True Then
            vuelto = importeIngresado - importeTotal
            diferencia = importeTotal - importeIngresado
        Else
            vuelto = 0
            diferencia = importeTotal - importeIngresado
        End If

        TxtMoneda37.TextoSQL(vuelto)
        If vuelto >= 0 Then
            diferencia = 0
        End If

    End Sub
#End Region

#Region "EVENTOS DE FORMULARIO"
    Private Sub dgFormaPago_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgFormaPago.MouseUp
        Dim lineaAnterior As Integer
        Dim modificarAnterior As Boolean = modificarFormaPago
        Dim importeAnterior As Decimal = importeIngresado
        Try
            If modificarFormaPago = True Then
                dgFormaPago.Select(lineaPago)
                Exit Sub
            End If

            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo = myGrid.HitTest(e.X, e.Y)

            lineaAnterior = lineaPago
            lineaPago = myHitTest.Row
            dgFormaPago.Select(myHitTest.Row)
            modificarFormaPago = True

            TextBox17.Tag = detFormaPago.Rows(lineaPago)("CODTIPOPAGO")
            TextBox17.Text = detFormaPago.Rows(lineaPago)("NUMTIPOPAGO")
            Label60.Text = sentFuncion.Descripcion_Tabla("DESTIPOPAGO", "TIPOPAGO", "CODTIPOPAGO",
                                                                    CStr(TextBox17.Tag), Principal.EmpCodigo)
            TextBox24.Tag = detFormaPago.Rows(lineaPago)("CODMONEDA")
            TextBox24.Text = detFormaPago.Rows(lineaPago)("NUMMONEDA")
            Label55.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(TextBox24.Tag), Principal.EmpCodigo)

            TxtMoneda36.TextoSQL(CDec(detFormaPago.Rows(lineaPago)("COTIZACION1")))
            TxtMoneda34.TextoSQL(CDec(detFormaPago.Rows(lineaPago)("COTIZACION2")))
            TxtMoneda32.TextoSQL(CDec(detFormaPago.Rows(lineaPago)("IMPORTE")))

            CodTipoPago = TextBox17.Tag
            TipoPago = TextBox17.Text.Trim
            codmoneda = TextBox24.Tag
            Moneda = TextBox24.Text.Trim
            cotizacion1.TextoSQL(CDec(TxtMoneda36.Text))
            cotizacion2.TextoSQL(CDec(TxtMoneda34.Text))
            DecimalMonedaPago()
            importeFormaPago.TextoSQL(CDec(TxtMoneda32.Text))
            importeIngresado -= Math.Round((CDec(importeFormaPago.Text) * CDec(cotizacion1.Text)) / CDec(TxtMoneda1.Text), canDecimalesRedondeo)

            CalcularVuelto()
            TxtMoneda33.TextoSQL(importeIngresado)

            Select Case TextBox17.Text.Trim
                Case "CHE"
                    SeleccionaCheque()
                    modificarCheque = True
                Case "TAR"
                    SeleccionaTarjeta()
                    modificarTarjeta = True
                Case "NC"
                    SeleccionaNotaCredito()
                    modificarNotaCredito = True
            End Select

            cmdEliminaFormaPago.Enabled = True
        Catch ex As Exception
            lineaPago = lineaAnterior
            modificarFormaPago = modificarAnterior
            importeIngresado = importeAnterior
            CalcularVuelto()
            TxtMoneda33.TextoSQL(importeIngresado)
        Finally
            TextBox17.Focus()
        End Try

    End Sub

#End Region

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        If Panel6.Visible = True Then
            MostrarDataGridFormaPago()
        End If
    End Sub

    Private Sub Panel6_VisibleChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel6.VisibleChanged
        If Panel6.Visible = False Then
            limpiarFormaDePago()
            LimpiarCheque()
            LimpiarTarjeta()
            LimpiarNotaCredito()

            modificarFormaPago = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
            Return
        End If

        Panel6.BringToFront()
        WinPopup1.BringToFront()
        TabControl1.SelectedIndex = 0
        TextBox17.Focus()
    End Sub

    Private Sub TxtMoneda33_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda33.TextChanged
        If IsNumeric(TxtMoneda33.Text) Then
            Label74.Text = TxtMoneda33.Text
        Else
            Label74.Text = "0"
        End If
    End Sub

    Private Sub TxtMoneda37_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda37.TextChanged
        If IsNumeric(TxtMoneda37.Text) Then
            Label73.Text = TxtMoneda37.Text
        Else
            Label73.Text = "0"
        End If
    End Sub

    Private Sub TxtMoneda12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda12.TextChanged
        If IsNumeric(TxtMoneda12.Text) Then
            importeTotal = CDec(TxtMoneda12.Text)
            Label75.Text = TxtMoneda12.Text
            CalcularVuelto()
        Else
            importeTotal = 0
            Label75.Text = "0"
            CalcularVuelto()
        End If
    End Sub

#Region "EVENTOS DE TEXTBOX"
    Private Sub VerificaContadoCredito()

        If cmdGrabar.Enabled = False Then
            DeshabilitarPaneles()
            Panel1.Visible = True
            Exit Sub
        End If

        If detPaganza.Rows.Count > 0 Then
            DeshabilitarPaneles()
            Panel1.Visible = True
            Exit Sub
        End If

        If MsgBox("¿Desea Grabar la compra Contado?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compra") = MsgBoxResult.Yes Then
            RadioButton1.Checked = True
            ' pago en forma de contado
            DeshabilitarPaneles()
            Panel6.Visible = True
        Else
            detFormaPago.Rows.Clear()
            dgFormaPago.TableStyles.Clear()
            dgFormaPago.DataSource = Nothing

            dtCheque.Rows.Clear()
            dgCheque.TableStyles.Clear()
            dgCheque.DataSource = Nothing

            dtTarjeta.Rows.Clear()
            dgTarjeta.TableStyles.Clear()
            dgTarjeta.DataSource = Nothing

            dtNotaCredito.Rows.Clear()
            dgNotaCredito.TableStyles.Clear()
            dgNotaCredito.DataSource = Nothing

            TxtMoneda33.Text = "0"
            TxtMoneda37.Text = "0"
            importeIngresado = 0
            importeFormaPago.TextoSQL(0)

            RadioButton2.Checked = True
            DeshabilitarPaneles()
            Panel1.Visible = True

        End If

    End Sub

    Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.Validated
        If TextBox23.Text = "" Then Exit Sub
        TextBox23.Text = sentFuncion.Descripcion_Tabla("NROORDEN", "ORDENPAGO", "NROORDEN = " &
        Val(TextBox23.Text) & " AND CODEMPRESA = " & Principal.EmpCodigo &
        " AND CODPROVEEDOR = " & TextBox2.Tag & " AND CODCOMPRA IS NULL ----",
                                    "", Principal.EmpCodigo)
        If TextBox23.Text = "0" Then
            Mensaje("Número Orden Pago no Existe...")
            TextBox23.Text = ""
            TxtMoneda29.TextoSQL(0)
            TextBox23.Focus()
        Else
            TxtMoneda29.Text = CDec(sentFuncion.Descripcion_Tabla("''), IMPORTE", "ORDENPAGO", _
                                        "NROORDEN", TextBox23.Text, Principal.EmpCodigo))
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        End If
    End Sub

    Private Sub _KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox23.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim ValNum As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(ValNum)) = Nothing Then ValNum = Nothing
        If ValNum = Keys.Enter Then
            TextBox7.Focus()
        End If
        If ValNum = 42 Then
            Buscar_Tabla("ORDENPAGO", "ISNULL(CONCEPTO,'')", "NROORDEN", "NROORDEN", "Buscar Orden de Pago",
            "CODCOMPRA IS NULL AND CODPROVEEDOR = " & TextBox2.Tag & " AND CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10),FECORDEN,103)", "Fecha Orden",
                        "ISNULL(LTRIM(STR(IMPORTE,18,2)),0)", "Importe", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas = "0" Then
                TextBox23.Text = ""
            Else
                TextBox23.Text = MdBuscador.Campo_clave_tablas
                TxtMoneda29.TextoSQL(MdBuscador.Campo2_clave)

            End If
            e.Handled = True
        End If
        If ValNum = Nothing Then e.Handled = True
    End Sub
    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Validated
        If TextBox20.Text.Trim = "" Then Exit Sub

        TextBox20.Tag = sentFuncion.Validar_Tabla("NUMCAJA", "CAJA", "NUMEROCAJA", TextBox20.Text, CStr(Principal.EmpCodigo))

        If TextBox20.Tag = 0 Then
            Mensaje("Numero de Caja no definida")
        End If
    End Sub

    Private Sub TextBox20_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim ValNum As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(ValNum)) = Nothing Then ValNum = Nothing
        If ValNum = Keys.Enter Then
            TextBox24.Focus()
        End If
        If ValNum = 42 Then
            Dim BusqCod1 As New BuscarCodigo
            Principal.CodigoBus = "C.NUMCAJA"
            Principal.DescripcionBus = "RTRIM(V.DESCOBRADOR)"
            Principal.NumCodigoBus = "RTRIM(C.NUMEROCAJA)"
            Principal.NombretablaBus = "CAJA C, COBRADOR V"
            BusqCod1.sentencia_where = "C.CODCOBRADOR = V.CODCOBRADOR AND C.CODEMPRESA = "
            BusqCod1.Text = "Moneda"
            BusqCod1.ShowDialog()
            If BusqCod1.DialogResult = DialogResult.OK Then
                Dim devuelve As parametros
                devuelve = BusqCod1.ResultadoBusqueda
                TextBox20.Tag = devuelve.CodBuscar
                TextBox20.Text = sentFuncion.Descripcion_Tabla("NUMEROCAJA", "CAJA", "NUMCAJA", CStr(TextBox20.Tag), Principal.EmpCodigo)
            End If
            BusqCod1.Dispose()
            e.Handled = True
        End If
        If ValNum = Nothing Then e.Handled = True
    End Sub

#End Region

    Private Sub Label73_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label73.Click
    End Sub


    Private Sub TabPage2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage2.Click
    End Sub

    Private Sub Panel6_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint

    End Sub
End Class
End Namespace
