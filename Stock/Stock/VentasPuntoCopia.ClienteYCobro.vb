Namespace stock
Partial Public Class VentasPuntoCopia
    Inherits System.Windows.Forms.Form

    Public Sub CargarCliente()
        Dim nuevoCliente As Object
        If Me.Tag = 3 Then
            nuevoCliente = New ClienteMostradorUnifWeb
        Else
            nuevoCliente = New ClienteMostrador
        End If
        Dim objFuncion As New Funcion.Funcion
        MdBuscador.Campo_clave_tablas = 0
        nuevoCliente.txtNumCliente.Text = txtCliente.Text
        nuevoCliente.txtCI.Text = txtCliente.Text
        nuevoCliente.txtNombre.Focus()
        nuevoCliente.TextBox2_Validated(Nothing, Nothing)
        nuevoCliente.txtEmail.Text = sentFuncion.Descripcion_Tabla("RTRIM(ISNULL(MAX(EMAIL),''))", "CLIENTES", "CODCLIENTE", CStr(txtCliente.Tag), EmpCodigo)
        nuevoCliente.txtCelular.Text = sentFuncion.Descripcion_Tabla("RTRIM(ISNULL(MAX(TELEFONO),''))", "CLIENTES", "CODCLIENTE", CStr(txtCliente.Tag), EmpCodigo)

        AddOwnedForm(nuevoCliente)
        nuevoCliente.ShowDialog()
        Dim e As System.EventArgs
        If nuevoCliente.DialogResult = DialogResult.OK Then
            TextBox2_Validated(Me, e)
        Else
            txtCliente.Focus()
        End If
        nuevoCliente.Dispose()
    End Sub
    Private Sub TextBox18_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = Keys.Enter Then TextBox9.Focus()
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub CargarVencimiento()
        Dim frmnuevo As New frmVencimiento
        frmnuevo.TextBox19.Focus()
        frmnuevo.ShowDialog()
        frecuencia = Val(frmnuevo.TextBox19.Text)
        frmnuevo.Dispose()
        cantidadcuotas = 0
        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub

    Function verexistencias(ByVal codigo_producto As Long)
        Dim frmnuevo As New existencias
        frmnuevo.Tag = codigo_producto
        frmnuevo.ShowDialog()
        frmnuevo.Dispose()
    End Function
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged

        If TextBox22.Text = "" Then
            Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
            TextBox22.Focus()
        End If
        If TextBox5.Text <> "" Then
            If IsDate(TextBox22.Text) Then
                If CDate(TextBox22.Text) < CDate(TextBox5.Text) Then
                    Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
                    TextBox22.Focus()
                    Exit Sub
                End If
                If NumericUpDown1.Value < 0 Then
                    Mensaje("No ha definido la cantidad de cuotas")
                    NumericUpDown1.Focus()
                End If
                GeneraCuotas()
            Else
                Mensaje("La fecha introducida no es válida")
                TextBox22.Focus()
            End If
        End If
    End Sub
    Private Sub TxtMoneda27_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda27.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtMoneda27_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda27.GotFocus
        TextBox9.Focus()
    End Sub
    Private Sub TxtMoneda27_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda27.TextChanged
        Label37.Text = TxtMoneda27.Text
    End Sub
    Private Sub cmdCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCobro.Click
        GroupBox1.Enabled = False 'Condiciones de Cobro
        Panel2.Enabled = False
        Panel3.Visible = True
        MostrarDataGridCaja()
    End Sub
    Private Sub cmdSalirFormaCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalirFormaCobro.Click
        Panel3.Visible = 0
        GroupBox1.Enabled = True
        Panel2.Enabled = True
        cmdGrabar.Focus()
    End Sub
    Private Sub dgFormaCobro_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgFormaCobro.MouseUp
        Dim LineaActual As Integer
        Try
            If modificarFormaCobro Then
                dgFormaCobro.Select(lineaCobro)
                Exit Sub
            End If
            Dim hti As DataGrid.HitTestInfo
            Dim grilla As DataGrid = CType(sender, DataGrid)
            hti = grilla.HitTest(e.X, e.Y)
            LineaActual = lineaCobro
            lineaCobro = hti.Row
            dgFormaCobro.Select(hti.Row)
            modificarFormaCobro = True

            TextBox23.Tag = dtFormaCobro.Rows(lineaCobro).Item("CodForCobro")
            TextBox23.Text = dtFormaCobro.Rows(lineaCobro).Item("FormaCobro")
            Label48.Text = sentFuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", CStr(TextBox23.Tag), EmpCodigo)
            TextBox24.Tag = dtFormaCobro.Rows(lineaCobro).Item("CodMoneda")
            TextBox24.Text = dtFormaCobro.Rows(lineaCobro).Item("Moneda")
            Label45.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(TextBox24.Tag), EmpCodigo)
            TxtMoneda30.Text = dtFormaCobro.Rows(lineaCobro).Item("Cotizacion1")
            TxtMoneda29.Text = dtFormaCobro.Rows(lineaCobro).Item("Cotizacion2")
            TxtMoneda28.Text = dtFormaCobro.Rows(lineaCobro).Item("ImporteFormaCobro")

            codForCobro = CLng(TextBox23.Tag)
            FormaCobro = TextBox23.Text.Trim
            codmoneda = CLng(TextBox24.Tag)
            Moneda = TextBox24.Text.Trim
            cotizacion1.Text = TxtMoneda30.Text
            cotizacion2.Text = TxtMoneda29.Text
            DecimalMonedaCobro()
            importeFormaCobro.Text = TxtMoneda28.Text
            importeIngresado -= Math.Round(CDbl(importeFormaCobro.Text) * CDbl(cotizacion1.Text) / CDbl(TxtMoneda1.Text), canDecimalesRedondeo)
            CalcularVuelto()
            TxtMoneda25.Text = importeIngresado
            TxtMoneda25.TextoSQL(TxtMoneda25.Text)
            Label37.Text = TxtMoneda27.Text
            Select Case TextBox23.Text
                Case "CHE"
                    SeleccionaCheque()
                    modificarCheque = True
                Case "TAR"
                    SeleccionaTarjeta()
                    modificarTarjeta = True
                Case "NC"
                    SeleccionaNotaCredito()
                    modificarNotaCredito = True
                Case "NC2"
                    SeleccionaNotaCredito()
                    modificarNotaCredito = True
                Case Else
                    If TextBox23.Text.Trim.StartsWith("NC") Then
                        SeleccionaNotaCredito()
                        modificarNotaCredito = True
                    End If
            End Select
            cmdEliminaFormaCobro.Enabled = True
        Catch ex As Exception
            lineaCobro = LineaActual
            MsgBox(ex.ToString)
        Finally
            TextBox23.Focus()
        End Try
    End Sub

    Private Sub dgCheque_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgCheque.MouseUp
        If cmdGrabar.Enabled Then
            Try
            Catch ex As Exception
            Finally
                TextBox30.Focus()
            End Try
        Else
            TextBox30.Focus()
        End If
    End Sub
    Private Sub dgTarjeta_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgTarjeta.MouseUp
        If cmdGrabar.Enabled Then
            Try
            Catch ex As Exception
            Finally
                TextBox32.Focus()
            End Try
        Else
            TextBox32.Focus()
        End If
    End Sub

    Private Sub dgNotaCredito_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgNotaCredito.MouseUp
        If cmdGrabar.Enabled Then
            Try
            Catch ex As Exception
            Finally
                TextBox33.Focus()
            End Try
        Else
            TextBox33.Focus()
        End If
    End Sub
    Sub LimpiarFormaCobro()
        TextBox23.Text = ""
        TextBox24.Text = ""
        TxtMoneda30.Text = ""
        TxtMoneda29.Text = ""
        TxtMoneda28.Text = ""
        Label48.Text = ""
        Label45.Text = ""
    End Sub
    Sub LimpiarCheque()
        TextBox30.Text = ""
        TextBox27.Text = ""
        TextBox29.Text = ""
        TextBox26.Text = ""
        TextBox28.Text = ""
        Label55.Text = ""
        Label51.Text = ""
    End Sub
    Sub LimpiarTarjeta()
        TextBox32.Text = ""
        TextBox31.Text = ""
        TextBox20.Text = ""
        NumericUpDown2.Value = 1
        Label56.Text = ""
    End Sub

    Sub LimpiarNotaCredito()
        TextBox33.Text = ""

    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        MostrarDataGridCaja()
        Select Case TabControl1.SelectedIndex
            Case 0
                TextBox23.Focus()
            Case 1
                TextBox30.Focus()
            Case 2
                TextBox32.Focus()
            Case 3
                TextBox33.Focus()
        End Select
    End Sub
    Private Sub DecimalMonedaCobro()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Me.Moneda, EmpCodigo)
        If decimales = 0 Then
            canDecimalesFormaCobro = 0
        Else
            canDecimalesFormaCobro = CANDECIMALESIMPORTE
        End If
        importeFormaCobro.TxtMonedaDecimales = canDecimalesFormaCobro
        TxtMoneda28.TxtMonedaDecimales = canDecimalesFormaCobro
    End Sub
    Private Sub CalcularVuelto()
        If Val(TextBox13.Text) = 0 And Val(TextBox8.Text) = 0 Then
            vuelto = importeIngresado - importeTotal
            diferencia = importeTotal - importeIngresado
        Else
            vuelto = 0
            diferencia = importeTotal - importeIngresado
        End If
        TxtMoneda27.Text = vuelto
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)
        Label37.Text = TxtMoneda27.Text
        If diferencia <= 0 Then
            diferencia = 0
        End If
    End Sub
    Private Sub MostrarDataGridCaja()
        Try
            dgFormaCobro.DataSource = Nothing
            dgCheque.DataSource = Nothing
            dgTarjeta.DataSource = Nothing
            dgNotaCredito.DataSource = Nothing
            Select Case TabControl1.SelectedIndex
                Case 0  ' Forma de Cobro
                    If dtFormaCobro.Rows.Count <> 0 Then
                        dgFormaCobro.DataSource = dtFormaCobro
                        Dim filaActual As Integer = dtFormaCobro.Rows.Count - 1
                        Dim CeldaActual As New DataGridCell(filaActual, 0)
                        dgFormaCobro.CurrentCell = CeldaActual
                    Else
                        dgFormaCobro.TableStyles.Clear()
                        dgFormaCobro.DataSource = Nothing
                    End If
                    TextBox23.Focus()
                Case 1  ' Tabla CHEQUE
                    If dtCheque.Rows.Count <> 0 Then
                        dgCheque.DataSource = dtCheque
                        Dim filaActual As Integer = dtCheque.Rows.Count - 1
                        Dim CeldaActual As New DataGridCell(filaActual, 0)
                        dgCheque.CurrentCell = CeldaActual
                    Else
                        dgCheque.TableStyles.Clear()
                        dgCheque.DataSource = Nothing
                    End If
                Case 2  ' Tabla TARJETA
                    If dtTarjeta.Rows.Count <> 0 Then
                        dgTarjeta.DataSource = dtTarjeta
                        Dim filaActual As Integer = dtTarjeta.Rows.Count - 1
                        Dim CeldaActual As New DataGridCell(filaActual, 0)
                        dgTarjeta.CurrentCell = CeldaActual
                    Else
                        dgTarjeta.TableStyles.Clear()
                        dgTarjeta.DataSource = Nothing
                    End If
                Case 3 'Tabla NOTA DE CREDITO
                    If dtNotaCredito.Rows.Count <> 0 Then
                        dgNotaCredito.DataSource = dtNotaCredito
                        Dim filaActual As Integer = dtNotaCredito.Rows.Count - 1
                        Dim CeldaActual As New DataGridCell(filaActual, 0)
                        dgNotaCredito.CurrentCell = CeldaActual
                    Else
                        dgNotaCredito.TableStyles.Clear()
                        dgNotaCredito.DataSource = Nothing
                    End If
            End Select
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub CargarFormaCobro()
        dtFormaCobro.Rows.Clear()
        Dim drFormaCobro As SqlClient.SqlDataReader = sentVentasPunto.DsRecorrerFormasCobro(sentFuncion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), EmpCodigo))
        Try
            importeIngresado = 0
            Do While drFormaCobro.Read
                lineaCobro = drFormaCobro.Item("CODFORMACOBRO")
                codForCobro = drFormaCobro.Item("CODFORCOBRO")
                FormaCobro = drFormaCobro.Item("NUMFORCOBRO")
                codmoneda = drFormaCobro.Item("CODMONEDA")
                Moneda = drFormaCobro.Item("MONEDA")
                DecimalMonedaCobro()
                cotizacion1.Text = drFormaCobro.Item("COTIZACION1")
                cotizacion1.TextoSQL(cotizacion1.Text)
                cotizacion2.Text = drFormaCobro.Item("COTIZACION2")
                cotizacion2.TextoSQL(cotizacion2.Text)
                importeFormaCobro.Text = drFormaCobro.Item("IMPORTEFORMACOBRO")
                importeFormaCobro.TextoSQL(importeFormaCobro.Text)
                importeCobro = importeFormaCobro.Text
                If Moneda = TextBox6.Text Then
                    importeIngresado += Math.Round(importeCobro, canDecimalesRedondeo)
                Else
                    aux = cotizacion1.Text
                    importeAuxiliar = importeCobro * aux
                    aux = TxtMoneda1.Text
                    importeIngresado += Math.Round(importeAuxiliar / aux, canDecimalesRedondeo)
                End If
                MakeDatasetFormaCobro()
            Loop
            TxtMoneda25.Text = importeIngresado
            TxtMoneda25.TextoSQL(TxtMoneda25.Text)
            dgFormaCobro.CaptionText = "Formas de Cobro"
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            drFormaCobro.Close()
            MakeStyleFormaCobro()
        End Try
    End Sub
    Private Sub MakeTableFormaCobro()
        dtFormaCobro = New DataTable("dtFormaCobro")
        dtFormaCobro.Clear()
        Dim pk(1) As DataColumn
        Dim columna1 As New DataColumn("Linea", GetType(System.Int32))
        Dim columna2 As New DataColumn("CodForCobro", GetType(System.Int32))
        Dim columna3 As New DataColumn("FormaCobro", GetType(System.String))
        Dim columna5 As New DataColumn("CodMoneda", GetType(System.Int32))
        Dim columna6 As New DataColumn("Moneda", GetType(System.String))
        Dim columna7 As New DataColumn("Cotizacion1", GetType(System.String))
        Dim columna8 As New DataColumn("Cotizacion2", GetType(System.String))
        Dim columna13 As New DataColumn("ImporteFormaCobro", GetType(System.String))
        dtFormaCobro.Columns.Add(columna1)
        pk(0) = columna1
        dtFormaCobro.PrimaryKey = pk
        dtFormaCobro.Columns.Add(columna2)
        dtFormaCobro.Columns.Add(columna3)
        dtFormaCobro.Columns.Add(columna5)
        dtFormaCobro.Columns.Add(columna6)
        dtFormaCobro.Columns.Add(columna7)
        dtFormaCobro.Columns.Add(columna8)
        dtFormaCobro.Columns.Add(columna13)
    End Sub
    Private Sub MakeDatasetFormaCobro()
        If modificarFormaCobro Then
            dtFormaCobro.Rows(Me.Linea).Item("CodForCobro") = codForCobro
            dtFormaCobro.Rows(Me.Linea).Item("FormaCobro") = FormaCobro
            dtFormaCobro.Rows(Me.Linea).Item("CodMoneda") = codmoneda
            dtFormaCobro.Rows(Me.Linea).Item("Moneda") = Me.Moneda
            dtFormaCobro.Rows(Me.Linea).Item("Cotizacion1") = cotizacion1.Text
            dtFormaCobro.Rows(Me.Linea).Item("Cotizacion2") = cotizacion2.Text
            dtFormaCobro.Rows(Me.Linea).Item("ImporteFormaCobro") = importeFormaCobro.Text
            modificarFormaCobro = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
        Else
            Dim Indice As Integer
            Dim FilaNueva As DataRow
            Indice = dtFormaCobro.Rows.Count + 1
            FilaNueva = dtFormaCobro.NewRow
            FilaNueva("Linea") = lineaCobro
            dtFormaCobro.Rows.Add(FilaNueva)
            dtFormaCobro.Rows(Indice - 1).Item("CodForCobro") = codForCobro
            dtFormaCobro.Rows(Indice - 1).Item("FormaCobro") = FormaCobro
            dtFormaCobro.Rows(Indice - 1).Item("CodMoneda") = codmoneda
            dtFormaCobro.Rows(Indice - 1).Item("Moneda") = Me.Moneda
            dtFormaCobro.Rows(Indice - 1).Item("Cotizacion1") = cotizacion1.Text
            dtFormaCobro.Rows(Indice - 1).Item("Cotizacion2") = cotizacion2.Text
            dtFormaCobro.Rows(Indice - 1).Item("ImporteFormaCobro") = importeFormaCobro.Text
        End If
    End Sub
    Private Sub MakeStyleFormaCobro()
        Dim tstyle As New DataGridTableStyle
        Dim tBcName As DataGridTextBoxColumn
        tstyle.MappingName = "dtFormaCobro"
        tstyle.AlternatingBackColor = Color.LightGray
        tBcName = New DataGridTextBoxColumn
        tBcName.MappingName = "Linea"
        tBcName.HeaderText = "Linea"
        tBcName.Width = 0
        tstyle.GridColumnStyles.Add(tBcName)
        tBcName = New DataGridTextBoxColumn
        tBcName.MappingName = "FormaCobro"
        tBcName.HeaderText = "Tipo"
        tBcName.Width = 60
        tstyle.GridColumnStyles.Add(tBcName)
        tBcName = New DataGridTextBoxColumn
        tBcName.MappingName = "Moneda"
        tBcName.HeaderText = "Moneda"
        tBcName.Width = 80
        tstyle.GridColumnStyles.Add(tBcName)
        tBcName = New DataGridTextBoxColumn
        tBcName.MappingName = "ImporteFormaCobro"
        tBcName.HeaderText = "Importe"
        tBcName.Width = 125
        tstyle.GridColumnStyles.Add(tBcName)
        tstyle.SelectionBackColor = Color.PaleGreen
        dgFormaCobro.ReadOnly = True
        dgFormaCobro.TableStyles.Clear()
        dgFormaCobro.TableStyles.Add(tstyle)
    End Sub
End Class
End Namespace
