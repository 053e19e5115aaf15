Imports System.Drawing.Printing
Imports MetroFramework
Imports MetroFramework.Drawing
Imports System.Data.SqlClient
Namespace stock
Partial Public Class VentasCaja
    Inherits System.Windows.Forms.Form

    Private Sub CargarNotaCredito()
        '''dv es una tabla que saca distinto valor de la columna numnotacredito      
        Dim dv As DataTable = sentVentas.DsRecorrerNotaCredito(sentFuncion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), EmpCodigo))
        Me.dtNotaCredito.Rows.Clear()
        Try
            Dim I As Integer
            For I = 0 To dv.Rows.Count - 1
                Me.lineaCobro = dv.Rows(I).Item("CODFORMACOBRO")
                NumNotaCredito = dv.Rows(I).Item("NUMNOTACREDITO")
                MakeDatasetNotaCredito()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MakeStyleNotaCredito()
            MostrarDataGridCaja()
        End Try
    End Sub
    Private Sub MakeTableNotaCredito()
        dtNotaCredito = New DataTable("dtNotaCredito")
        dtNotaCredito.Clear()

        Dim PK(1) As DataColumn
        Dim col1 As New DataColumn("Linea", Type.GetType("System.Int32"))
        Dim col2 As New DataColumn("Numero", Type.GetType("System.String"))

        dtNotaCredito.Columns.Add(col1)

        PK(0) = col1

        dtNotaCredito.PrimaryKey = PK

        dtNotaCredito.Columns.Add(col2)
    End Sub
    Private Sub MakeDatasetNotaCredito()
        If modificarNotaCredito = True Then
            Dim I As Integer
            For I = 0 To dtNotaCredito.Rows.Count - 1
                If dtFormaCobro.Rows(Me.lineaCobro)("Linea") = dtNotaCredito.Rows(I)("Linea") Then
                    dtNotaCredito.Rows(I)("Numero") = Me.NumNotaCredito
                    Exit For
                End If
            Next
        Else
            Dim ROW As DataRow
            Dim Fila As Integer
            Fila = dtNotaCredito.Rows.Count + 1
            ROW = dtNotaCredito.NewRow
            ROW("Linea") = Me.lineaCobro

            dtNotaCredito.Rows.Add(ROW)
            dtNotaCredito.Rows(Fila - 1).Item("Linea") = Me.lineaCobro
            dtNotaCredito.Rows(Fila - 1).Item("Numero") = Me.NumNotaCredito
        End If

    End Sub

    Private Sub MakeStyleNotaCredito()
        Dim ST As New DataGridTableStyle

        ST.MappingName = "dtNotaCredito"
        ST.AlternatingBackColor = Color.LightGray

        Dim COL As New DataGridTextBoxColumn

        COL.MappingName = "Linea"
        COL.HeaderText = "Linea"
        COL.Width = 0
        ST.GridColumnStyles.Add(COL)

        COL = New DataGridTextBoxColumn

        COL.MappingName = "Numero"
        COL.HeaderText = "Numero"
        COL.Width = 300
        ST.GridColumnStyles.Add(COL)
        ST.SelectionBackColor = Color.PaleGreen
        Me.dgNotaCredito.ReadOnly = True

        Me.dgNotaCredito.TableStyles.Clear()
        Me.dgNotaCredito.TableStyles.Add(ST)
    End Sub
    Private Sub AgregarNotaCredito()

        '''''validacion para verificar si el TextBox esta vacio
        If TextBox34.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage5
            Mensaje("Ingrese un Numero")
            aceptar = False
            TextBox34.Focus()
            Exit Sub
        End If

        NumNotaCredito = TextBox34.Text

        ''''validacion para verificar si el numero no esta duplicado en el dataGrid
        Dim I As Integer
        For I = 0 To dtNotaCredito.Rows.Count - 1
            If NumNotaCredito = dtNotaCredito.Rows(I)("Numero") AndAlso (Not modificarNotaCredito OrElse dtFormaCobro.Rows(lineaCobro)("Linea") <> dtNotaCredito.Rows(I)("Linea")) Then
                TabControl1.SelectedTab = TabPage5
                Mensaje("Ya ha ingresado este Número")
                aceptar = False
                TextBox34.Focus()
                Exit Sub
            End If
        Next

        LimpiarNotaCredito()
        MakeDatasetNotaCredito()
        MakeStyleNotaCredito()
        MostrarDataGridCaja()
    End Sub
    Private Sub EliminaNotaCredito()
        Dim indice As Integer

        indice = dtFormaCobro.Rows(lineaCobro)("Linea")
        Dim I As Integer
        For I = 0 To dtNotaCredito.Rows.Count - 1
            If dtNotaCredito.Rows(I)("Linea") = indice Then
                dtNotaCredito.Rows(I).Delete()
                Exit For
            End If
        Next
    End Sub
    Private Sub SeleccionaNotaCredito()
        Dim indice As Object
        Dim rows As DataRow
        indice = dtFormaCobro.Rows(lineaCobro)("Linea")
        rows = dtNotaCredito.Rows.Find(indice)
        TextBox34.Text = rows("Numero")
    End Sub

    Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox23, Label58, "CODFORCOBRO", "TIPOFORMACOBRO", "DESFORCOBRO", "CAJA = 1 AND NUMFORCOBRO", EmpCodigo))
        codForCobro = TextBox23.Tag
        FormaCobro = TextBox23.Text.Trim

    End Sub

    Private Sub TextBox24_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.Validated
        If TextBox23.Text.Trim = "" Then Exit Sub
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox24, Label55, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If cmdSalirFormaCobro.Enabled = True Then
            If TextBox24.Text.Trim = "" Then
                MonedaPredeterminadaCobro()
                TxtMoneda33.Focus()
            Else
                MonedaCotizacionCobro()
                codmoneda = TextBox24.Tag
                Moneda = TextBox24.Text
                DecimalMonedaCobro()
            End If
        End If

        If Moneda = TextBox6.Text Then
            TxtMoneda33.Text = System.Math.Round(diferencia, canDecimalesFormaCobro)


        Else
            aux = TxtMoneda1.Text
            importeAuxiliar = diferencia * aux

            aux = TxtMoneda35.Text
            TxtMoneda33.Text = System.Math.Round(importeAuxiliar / aux, canDecimalesFormaCobro)
        End If

        TxtMoneda33.TextoSQL(TxtMoneda33.Text)

    End Sub
    Private Sub TextBox23_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox23.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox28.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox24.Focus()

        End If
    End Sub

    Private Sub TextBox24_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox24.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox23.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda30.Focus()
        End If
    End Sub

    Private Sub TxtMoneda35_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda35.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox24.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda33.Focus()
        End If
    End Sub

    Private Sub TxtMoneda33_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda33.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda29.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox23.Focus()
        End If
    End Sub
    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim TA As Short
        TA = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(TA)) = 0 Then
            TA = 0
        Else
            If TA = 13 Then
                If TextBox23.Text.Trim = "" Then
                    LimpiarFormaCobro()
                    cmdSalirFormaCobro.Focus()
                Else
                    TextBox24.Focus()
                End If
            End If
            If TA = 42 Then
                MdBuscador.Buscar_Tabla_Ultimo("TIPOFORMACOBRO", "DESFORCOBRO", "CODFORCOBRO", "NUMFORCOBRO", "Buscar Forma Cobro", "", "", "", "", "", "", "", "", "", "", "")
                If (MdBuscador.Campo_clave_tablas <> "0") Then
                    TextBox23.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox23.Text = MdBuscador.Campo_numero_tablas
                    Label58.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If TA = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim TA As Short
        TA = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(TA)) = 0 Then
            TA = 0
        Else
            If TA = 13 Then
                TxtMoneda33.Focus()
            End If
            If TA = 42 Then
                MdBuscador.Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
                If (MdBuscador.Campo_clave_tablas <> "0") Then
                    TextBox24.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox24.Text = MdBuscador.Campo_numero_tablas
                    Label55.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If TA = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda35_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda35.KeyPress
        Dim TA As Short
        TA = Asc(e.KeyChar)
        If TA = 13 Then
            TxtMoneda33.Focus()
        End If
        If TA = 0 Then e.Handled = True
    End Sub

    Private Sub cmdAceptaFormaCobro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAceptaFormaCobro.Click
        AgregarFormaCobro()

    End Sub
    Private Sub cmdEliminaFormaCobro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminaFormaCobro.Click
        EliminarFormaCobro()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub cmdCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCobro.Click 'Boton cobrar
        If detVentas.Rows.Count = 0 Then
            TextBox9.Focus()
            Exit Sub
        End If

        Panel2.Enabled = False 'deshabilita los controles del panel centro
        Panel3.Visible = True 'muestra el panel inferior

        If TextBox23.Text.Length = 0 Then
            TextBox23.Text = "EFE"
        End If

        MostrarDataGridCaja()

    End Sub

    Private Sub cmdSalirFormaCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalirFormaCobro.Click
        Panel3.Visible = False
        Panel2.Enabled = True
        Me.cmdGrabar.Focus()
    End Sub

    Private Sub btAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        'boton aceptar del panelCantidadCuotas

        If TextBox1.Text <> "" Then
            Panel1.Visible = False
            HabilitarPaneles()
        Else
            If detCobranza.Rows.Count > 0 Then
                If CDec(TxtMoneda14.Text) <> CDec(TxtMoneda12.Text) Then
                    Mensaje("El Total de Cuota debe ser igual al Total de Factura")
                    TextBox22.Focus()
                    Exit Sub
                End If
            Else
                RadioButton1.Checked = True

            End If
            Panel1.Visible = False
            HabilitarPaneles()

            Me.cmdGrabar.Focus()

        End If
    End Sub

    Private Sub btCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        If detCobranza.Rows.Count > 0 Then
            If MsgBox("¿Desea eliminar las cuotas que fueron generadas?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta") = MsgBoxResult.Yes Then
                TextBox22.Text = ""
                Panel1.Visible = False
                HabilitarPaneles()
                LimpiaFormaPago()
                Limpiardetallepago()
                RadioButton1.Checked = True
                cmdCobro.Enabled = True
                EstadoDetalle2 = 0
            Else
                TextBox22.Focus()
                Exit Sub
            End If
        Else
            RadioButton1.Checked = True
            cmdCobro.Enabled = True
            Panel1.Visible = False
            HabilitarPaneles()
        End If

        TextBox9.Focus()
    End Sub
    Private Sub MostrarDataGridCaja()
        Try
            dgFormaCobro.DataSource = Nothing
            dgCheque.DataSource = Nothing
            dgTarjeta.DataSource = Nothing
            dgNotaCredito.DataSource = Nothing

            Select Case TabControl1.SelectedIndex
                Case 0
                    If dtFormaCobro.Rows.Count <> 0 Then
                        dgFormaCobro.DataSource = dtFormaCobro
                        Dim Fila As Integer
                        Fila = dtFormaCobro.Rows.Count - 1
                        Dim red As New DataGridCell(Fila, 0)
                        dgFormaCobro.CurrentCell = red
                    Else
                        dgFormaCobro.TableStyles.Clear()
                        dgFormaCobro.DataSource = Nothing
                    End If
                Case 1
                    If dtCheque.Rows.Count <> 0 Then
                        dgCheque.DataSource = dtCheque
                        Dim Fila As Integer
                        Fila = dtCheque.Rows.Count - 1
                        Dim red As New DataGridCell(Fila, 0)
                        dgCheque.CurrentCell = red
                    Else
                        dgCheque.TableStyles.Clear()
                        dgCheque.DataSource = Nothing
                    End If
                Case 2
                    If dtTarjeta.Rows.Count <> 0 Then
                        dgTarjeta.DataSource = dtTarjeta
                        Dim Fila As Integer
                        Fila = dtTarjeta.Rows.Count - 1
                        Dim red As New DataGridCell(Fila, 0)
                        dgTarjeta.CurrentCell = red
                    Else
                        dgTarjeta.TableStyles.Clear()
                        dgTarjeta.DataSource = Nothing
                    End If
                Case 3
                    If dtNotaCredito.Rows.Count <> 0 Then
                        dgNotaCredito.DataSource = dtNotaCredito
                        Dim Fila As Integer
                        Fila = dtNotaCredito.Rows.Count - 1
                        Dim red As New DataGridCell(Fila, 0)
                        dgNotaCredito.CurrentCell = red
                    Else
                        dgNotaCredito.TableStyles.Clear()
                        dgNotaCredito.DataSource = Nothing
                    End If
            End Select

            If TextBox1.Text = "" Then
                Select Case TabControl1.SelectedIndex
                    Case 0
                        TextBox23.Focus()
                    Case 1
                        TextBox31.Focus()
                    Case 2
                        TextBox33.Focus()
                    Case 3
                        TextBox34.Focus()
                End Select
            Else
                cmdSalirFormaCobro.Focus()
            End If
        Catch ex As Exception

        Finally

        End Try

    End Sub
    Sub LimpiarFormaCobro()
        TextBox23.Text = ""
        TextBox24.Text = ""
        TxtMoneda35.Text = ""
        TxtMoneda33.Text = ""
        TxtMoneda34.Text = ""
        Label58.Text = ""
        Label55.Text = ""
    End Sub
    Sub LimpiarCheque()
        TextBox30.Text = ""
        TextBox27.Text = ""
        TextBox31.Text = ""
        TextBox26.Text = ""
        TextBox28.Text = ""
        Label67.Text = ""
        Label63.Text = ""
    End Sub
    Sub LimpiarTarjeta()
        TextBox32.Text = ""
        TextBox33.Text = ""
        Label68.Text = ""
    End Sub
    Sub LimpiarNotaCredito()
        TextBox34.Text = ""
    End Sub
    Private Sub CalcularVuelto()

        If RadioButton1.Checked = True Then
            vuelto = importeIngresado - importeTotal

            diferencia = importeTotal - importeIngresado
        Else
            vuelto = 0
            diferencia = importeTotal - importeIngresado

        End If
        TxtMoneda36.TextoSQL(vuelto)

        If vuelto >= 0 Then
            diferencia = 0
        End If
    End Sub
    Private Sub MonedaPredeterminadaCobro()
        Try
            Dim DsMoneda As New DataSet
            DsMoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox24.DataBindings.Clear()
            Label55.DataBindings.Clear()
            Label55.DataBindings.Add(New Binding("Text", DsMoneda, "Table.DESMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Text", DsMoneda, "Table.NUMMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Tag", DsMoneda, "Table.CODMONEDA"))

            TextBox24.DataBindings.Clear()
            Label55.DataBindings.Clear()

            codmoneda = TextBox24.Tag
            Moneda = TextBox24.Text
            DecimalMonedaCobro()
            MonedaCotizacionCobro()

        Catch

        Finally
            If TextBox24.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If

        End Try


    End Sub
    Private Sub MonedaCotizacionCobro()
        Try
            Dim Ds As New DataSet
            Ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox24.Tag, TextBox5.Text)
            TxtMoneda35.DataBindings.Clear()
            TxtMoneda34.DataBindings.Clear()
            TxtMoneda35.DataBindings.Add(New Binding("Text", Ds, "Table.Cotizacion1Compra"))
            TxtMoneda34.DataBindings.Add(New Binding("Text", Ds, "Table.Cotizacion2Compra"))


            TxtMoneda35.DataBindings.Clear()
            TxtMoneda34.DataBindings.Clear()
            DecimalCotizacion()
            TxtMoneda35.TextoSQL(TxtMoneda35.Text)
            TxtMoneda34.TextoSQL(TxtMoneda34.Text)

        Catch
            TxtMoneda35.Text = ""
            TxtMoneda34.Text = ""

        Finally
            If TxtMoneda35.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If

        End Try

    End Sub
    Private Sub DecimalMonedaCobro()
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Moneda, EmpCodigo) = 0 Then
            canDecimalesFormaCobro = 0
        Else
            canDecimalesFormaCobro = CANDECIMALESIMPORTE
        End If

        importeFormaCobro.TxtMonedaDecimales = canDecimalesFormaCobro
        TxtMoneda33.TxtMonedaDecimales = canDecimalesFormaCobro
    End Sub

    Private Sub TxtMoneda33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda33.KeyPress
        Dim TA As Short
        TA = Asc(e.KeyChar)

        If TA = 13 Then

            Select Case TextBox23.Text.Trim

                Case "CHE"
                    TabControl1.SelectedTab = TabPage3
                    TextBox31.Focus()

                    TextBox26.Tag = TextBox2.Tag 'banco del cliente
                    TextBox26.Text = Label19.Text 'banco del cliente

                    TextBox30.Tag = sentFuncion.Descripcion_Tabla("CODESTADO", "ESTADOCHEQUE", "PRIORIDAD", 1, EmpCodigo) 'estado del cheque
                    TextBox30.Text = sentFuncion.Descripcion_Tabla("NUMESTADO", "ESTADOCHEQUE", "CODESTADO", TextBox30.Tag, EmpCodigo) 'estado del cheque
                    Label63.Text = sentFuncion.Descripcion_Tabla("DESESTADO", "ESTADOCHEQUE", "CODESTADO", TextBox30.Tag, EmpCodigo) 'estado del cheque

                Case "TAR"
                    If TextBox33.Text.Trim = "" Then
                        TabControl1.SelectedTab = TabPage4
                        TextBox33.Focus()
                    End If

                Case "NC"
                    If TextBox34.Text.Trim = "" Then
                        TabControl1.SelectedTab = TabPage5
                        TextBox34.Focus()
                    End If

                Case Else
                    LimpiarCheque()
                    LimpiarTarjeta()
                    LimpiarNotaCredito()
                    cmdAceptaFormaCobro.Focus()
            End Select
        End If
        If TA = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox31_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox31.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox31, Label67, "CODBANCO", "BANCO", "DESBANCO", "NUMBANCO", EmpCodigo))
    End Sub
    Private Sub TextBox31_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim TA As Short
        TA = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(TA)) = 0 Then
            TA = 0
        Else
            If TA = 13 Then
                TextBox27.Focus()
            End If
            If TA = 42 Then
                MdBuscador.Buscar_Tabla_Ultimo("BANCO", "DESBANCO", "CODBANCO", "NUMBANCO", "Buscar Banco", "", "", "", "", "", "", "", "", "", "", "")
                If (MdBuscador.Campo_clave_tablas <> "0") Then
                    TextBox31.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox31.Text = MdBuscador.Campo_numero_tablas
                    Label67.Text = MdBuscador.Campo_descripcion_tablas


                End If
                e.Handled = True
            End If
        End If
        If TA = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox31_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox31.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox28.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox27.Focus()
        End If
    End Sub

    Private Sub TextBox27_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox27.Validated
        If cmdSalirFormaCobro.Enabled = False Then Exit Sub
        If TextBox31.Text.Length = 0 Or TextBox27.Text.Length = 0 Then Exit Sub
        TextBox31.Tag = sentFuncion.Descripcion_Tabla("CODBANCO", "BANCO", "NUMBANCO", TextBox31.Text, EmpCodigo)

        If sentFuncion.Validar_Tabla_cod_string("NUMCHEQUE", "CAJACHEQUESRECIBIDOS", "CODBANCO = " & TextBox31.Tag & " AND NUMCHEQUE", TextBox27.Text.Trim, EmpCodigo) = True Then
            Mensaje("Este Cheque ya existe en el Banco " & Label67.Text.Trim)
            TextBox27.Focus()

        Else
            Mensaje("Cheque nuevo")
        End If
    End Sub

End Class

End Namespace
