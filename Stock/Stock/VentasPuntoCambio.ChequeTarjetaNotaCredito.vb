Namespace stock
Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form


#Region "Grilla Cheque"
    Private Sub AgregarCheque()

        If TextBox30.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese un Banco")
            aceptar = False
            TextBox30.Focus()
        ElseIf TextBox27.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese un Numero")
            aceptar = False
            TextBox27.Focus()
        ElseIf TextBox29.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese un Estado")
            aceptar = False
            TextBox29.Focus()
        ElseIf TextBox26.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese un Librador")
            aceptar = False
            TextBox26.Focus()
        ElseIf TextBox28.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese un Vencimiento")
            aceptar = False
            TextBox28.Focus()
        Else

            codBanco = TextBox30.Tag
            Me.Banco = Label55.Text.Trim
            Cheque = TextBox27.Text.Trim

            Dim i As Integer
            For i = 0 To dtCheque.Rows.Count - 1
                If modificarCheque = True Then
                    If dtFormaCobro.Rows(lineaCobro).Item("Linea") <> dtCheque.Rows(i).Item("Linea") Then
                        If codBanco = dtCheque.Rows(i).Item("CodBanco") Then
                            If Cheque = dtCheque.Rows(i).Item("Numero") Then
                                TabControl1.SelectedTab = TabPage3
                                Mensaje("Ya ha ingresado este Cheque")
                                aceptar = False
                                TextBox27.Focus()
                                Exit Sub
                            End If
                        End If
                    End If
                Else
                    If codBanco = dtCheque.Rows(i).Item("CodBanco") Then
                        If Cheque = dtCheque.Rows(i).Item("Numero") Then
                            TabControl1.SelectedTab = TabPage3
                            Mensaje("Ya ha ingresado este Cheque")
                            aceptar = False
                            TextBox27.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            Next

            codEstado = TextBox29.Tag
            Librador = TextBox26.Text.Trim
            Me.Fecha = TextBox28.Text.Trim

            LimpiarCheque()

            MakeDatasetCheque()
            MakeStyleCheque()
            MostrarDataGridCaja()

        End If

    End Sub

    Private Sub EliminaCheque()
        Dim linea As Integer = dtFormaCobro.Rows(lineaCobro).Item("Linea")
        Dim i As Integer
        For i = 0 To dtCheque.Rows.Count - 1
            If dtCheque.Rows(i).Item("Linea") = linea Then
                dtCheque.Rows(i).Delete()
                Exit For
            End If
        Next
        modificarCheque = False
    End Sub

    Private Sub SeleccionaCheque()
        Dim row As DataRow = dtCheque.Rows.Find(dtFormaCobro.Rows(lineaCobro).Item("Linea"))
        TextBox30.Tag = row.Item("CodBanco")
        TextBox30.Text = sentFuncion.Descripcion_Tabla("NUMBANCO", "BANCO", "CODBANCO", TextBox30.Tag, EmpCodigo)
        Label55.Text = row.Item("Banco")
        TextBox27.Text = row.Item("Numero")
        TextBox29.Tag = row.Item("CodEstado")
        TextBox29.Text = sentFuncion.Descripcion_Tabla("NUMESTADO", "ESTADOCHEQUE", "CODESTADO", TextBox29.Tag, EmpCodigo)
        Label51.Text = sentFuncion.Descripcion_Tabla("DESESTADO", "ESTADOCHEQUE", "CODESTADO", TextBox29.Tag, EmpCodigo)
        TextBox26.Text = row.Item("Librador")
        TextBox28.Text = row.Item("Vencimiento")
    End Sub
#End Region

#Region "Grilla Tarjeta"
    Private Sub CargarTarjeta()
        dtTarjeta.Rows.Clear()
        Dim dr As SqlClient.SqlDataReader = sentVentasPunto.DsRecorrerTarjeta(sentFuncion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), EmpCodigo))
        Try
            While dr.Read
                lineaCobro = dr.Item("CODFORMACOBRO")
                codTarjeta = dr.Item("CODTARJETA")
                TipoTarjeta = dr.Item("DESTARJETA")
                Tarjeta = dr.Item("NUMTARJETA")
                cantidadcuotasTar = Nothing
                vencimientotar = ""

                MakeDatasetTarjeta()
            End While
            dgTarjeta.CaptionText = "Tarjetas"
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            dr.Close()
            MakeStyleTarjeta()
            MostrarDataGridCaja()
        End Try
    End Sub

    Private Sub MakeTableTarjeta()
        dtTarjeta = New DataTable("dtTarjeta")
        dtTarjeta.Clear()
        Dim columnas(1) As DataColumn
        Dim column1 As DataColumn = New DataColumn("Linea", Type.GetType("System.Int32"))
        Dim column2 As DataColumn = New DataColumn("CodTarjeta", Type.GetType("System.Int32"))
        Dim column3 As DataColumn = New DataColumn("TipoTarjeta", Type.GetType("System.String"))
        Dim column4 As DataColumn = New DataColumn("Numero", Type.GetType("System.String"))
        Dim column5 As DataColumn = New DataColumn("Cuotas", Type.GetType("System.Int32"))
        Dim column6 As DataColumn = New DataColumn("Vencimiento", Type.GetType("System.String"))


        dtTarjeta.Columns.Add(column1)
        columnas(0) = column1
        dtTarjeta.PrimaryKey = columnas
        dtTarjeta.Columns.Add(column2)
        dtTarjeta.Columns.Add(column3)
        dtTarjeta.Columns.Add(column4)
        dtTarjeta.Columns.Add(column5)
        dtTarjeta.Columns.Add(column6)


    End Sub

    Private Sub MakeDatasetTarjeta()
        If modificarTarjeta = True Then
            Dim i As Integer
            For i = 0 To dtTarjeta.Rows.Count - 1
                If dtFormaCobro.Rows(lineaCobro).Item("Linea") = dtTarjeta.Rows(i).Item("Linea") Then
                    dtTarjeta.Rows(i).Item("CodTarjeta") = codTarjeta
                    dtTarjeta.Rows(i).Item("TipoTarjeta") = TipoTarjeta
                    dtTarjeta.Rows(i).Item("Numero") = Tarjeta
                    dtTarjeta.Rows(i).Item("cuotas") = cantidadcuotasTar
                    dtTarjeta.Rows(i).Item("vencimiento") = vencimientotar
                    Exit For
                End If
            Next
        Else
            Dim filatar As DataRow
            Dim cantidadtar As Integer
            cantidadtar = dtTarjeta.Rows.Count + 1
            filatar = dtTarjeta.NewRow()
            filatar.Item("Linea") = lineaCobro
            dtTarjeta.Rows.Add(filatar)
            dtTarjeta.Rows(cantidadtar - 1).Item("Linea") = lineaCobro
            dtTarjeta.Rows(cantidadtar - 1).Item("CodTarjeta") = codTarjeta
            dtTarjeta.Rows(cantidadtar - 1).Item("TipoTarjeta") = TipoTarjeta
            dtTarjeta.Rows(cantidadtar - 1).Item("Numero") = Tarjeta
            dtTarjeta.Rows(cantidadtar - 1).Item("cuotas") = cantidadcuotasTar
            dtTarjeta.Rows(cantidadtar - 1).Item("vencimiento") = vencimientotar
        End If
    End Sub

    Private Sub MakeStyleTarjeta()
        Dim myBoolCol As DataGridTextBoxColumn
        Dim myTableStyle As New DataGridTableStyle
        myTableStyle.MappingName = "dtTarjeta"
        myTableStyle.AlternatingBackColor = Color.LightGray


        myBoolCol = New DataGridTextBoxColumn
        myBoolCol.MappingName = "Linea"
        myBoolCol.HeaderText = "Linea"
        myBoolCol.Width = 0
        myTableStyle.GridColumnStyles.Add(myBoolCol)

        myBoolCol = New DataGridTextBoxColumn
        myBoolCol.MappingName = "TipoTarjeta"
        myBoolCol.HeaderText = "Tipo"
        myBoolCol.Width = 150
        myTableStyle.GridColumnStyles.Add(myBoolCol)

        myBoolCol = New DataGridTextBoxColumn
        myBoolCol.MappingName = "Numero"
        myBoolCol.HeaderText = "Numero"
        myBoolCol.Width = 150
        myTableStyle.GridColumnStyles.Add(myBoolCol)

        myBoolCol = New DataGridTextBoxColumn
        myBoolCol.MappingName = "Cuotas"
        myBoolCol.HeaderText = "Cuotas"
        myBoolCol.Width = 50
        myTableStyle.GridColumnStyles.Add(myBoolCol)

        myBoolCol = New DataGridTextBoxColumn
        myBoolCol.MappingName = "Vencimiento"
        myBoolCol.HeaderText = "Vencimiento"
        myBoolCol.Width = 100
        myTableStyle.GridColumnStyles.Add(myBoolCol)

        myTableStyle.SelectionBackColor = Color.PaleGreen

        dgTarjeta.ReadOnly = True
        dgTarjeta.TableStyles.Clear()
        dgTarjeta.TableStyles.Add(myTableStyle)

    End Sub

    Private Sub AgregarTarjeta()

        If TextBox32.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage4
            Mensaje("Ingrese un Tipo de Tarjeta")
            aceptar = False
            TextBox32.Focus()
        ElseIf TextBox31.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage4
            Mensaje("Ingrese un Numero")
            aceptar = False
            TextBox31.Focus()
        Else

            codTarjeta = TextBox32.Tag
            TipoTarjeta = Label56.Text.Trim
            Tarjeta = TextBox31.Text.Trim
            cantidadcuotasTar = NumericUpDown2.Value
            vencimientotar = TextBox20.Text.Trim

            Dim i As Integer
            For i = 0 To dtTarjeta.Rows.Count - 1
                If modificarTarjeta = True AndAlso dtFormaCobro.Rows(lineaCobro).Item("Linea") = dtTarjeta.Rows(i).Item("Linea") Then Continue For

                If codTarjeta = dtTarjeta.Rows(i).Item("CodTarjeta") Then
                    If Tarjeta = dtTarjeta.Rows(i).Item("Numero") Then
                        TabControl1.SelectedTab = TabPage4
                        Mensaje("Ya ha ingresado esta Tarjeta")
                        aceptar = False
                        TextBox31.Focus()
                        Exit Sub
                    End If
                End If
            Next

            LimpiarTarjeta()

            MakeDatasetTarjeta()
            MakeStyleTarjeta()
            MostrarDataGridCaja()

        End If

    End Sub

    Private Sub EliminaTarjeta()
        Dim linea As Integer = dtFormaCobro.Rows(lineaCobro).Item("Linea")
        Dim i As Integer
        For i = 0 To dtTarjeta.Rows.Count - 1
            If dtTarjeta.Rows(i).Item("Linea") = linea Then
                dtTarjeta.Rows(i).Delete()
                Exit For
            End If
        Next
    End Sub

    Private Sub SeleccionaTarjeta()
        Dim row As DataRow = dtTarjeta.Rows.Find(dtFormaCobro.Rows(lineaCobro).Item("Linea"))
        TextBox32.Tag = row.Item("CodTarjeta")
        TextBox32.Text = row.Item("TipoTarjeta")
        Label56.Text = sentFuncion.Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "CODTARJETA", TextBox32.Tag, EmpCodigo)
        TextBox31.Text = row.Item("Numero")

    End Sub
#End Region

#Region "Grilla NotaCredito"
    Private Sub CargarNotaCredito()
        dtNotaCredito.Rows.Clear()
        Dim dr As SqlClient.SqlDataReader = sentVentasPunto.DsRecorrerNotaCredito(sentFuncion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), EmpCodigo))
        Try
            While dr.Read
                lineaCobro = dr.Item("CODFORMACOBRO")
                NumNotaCredito = dr.Item("NUMNOTACREDITO")

                MakeDatasetNotaCredito()
            End While

            dgNotaCredito.CaptionText = "Notas de Crédito"
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            dr.Close()
            MakeStyleNotaCredito()
            MostrarDataGridCaja()
        End Try
    End Sub

    Private Sub MakeTableNotaCredito()
        dtNotaCredito = New DataTable("dtNotaCredito")
        dtNotaCredito.Clear()
        Dim columnas(1) As DataColumn
        Dim column1 As DataColumn = New DataColumn("Linea", Type.GetType("System.Int32"))
        Dim column2 As DataColumn = New DataColumn("CodComprobante", Type.GetType("System.Int32"))
        Dim column3 As DataColumn = New DataColumn("Numero", Type.GetType("System.String"))

        dtNotaCredito.Columns.Add(column1)
        columnas(0) = column1
        dtNotaCredito.PrimaryKey = columnas
        dtNotaCredito.Columns.Add(column2)
        dtNotaCredito.Columns.Add(column3)

    End Sub

    Private Sub MakeDatasetNotaCredito()
        auxtipocomprobante = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox23.Text, EmpCodigo)
        If modificarNotaCredito = True Then
            Dim i As Integer
            For i = 0 To dtNotaCredito.Rows.Count - 1
                If dtFormaCobro.Rows(lineaCobro).Item("Linea") = dtNotaCredito.Rows(i).Item("Linea") Then
                    dtNotaCredito.Rows(i).Item("Numero") = NumNotaCredito
                    dtNotaCredito.Rows(i).Item("CodComprobante") = auxtipocomprobante
                    Exit For
                End If
            Next
        Else
            Dim filanc As DataRow
            Dim cantidadnc As Integer
            cantidadnc = dtNotaCredito.Rows.Count + 1
            filanc = dtNotaCredito.NewRow()
            filanc.Item("Linea") = lineaCobro
            dtNotaCredito.Rows.Add(filanc)
            dtNotaCredito.Rows(cantidadnc - 1).Item("Linea") = lineaCobro
            dtNotaCredito.Rows(cantidadnc - 1).Item("Numero") = NumNotaCredito
            dtNotaCredito.Rows(cantidadnc - 1).Item("CodComprobante") = auxtipocomprobante
        End If
    End Sub

    Private Sub MakeStyleNotaCredito()
        Dim myBoolCol As DataGridTextBoxColumn
        Dim myTableStyle As New DataGridTableStyle
        myTableStyle.MappingName = "dtNotaCredito"
        myTableStyle.AlternatingBackColor = Color.LightGray

        myBoolCol = New DataGridTextBoxColumn
        myBoolCol.MappingName = "Linea"
        myBoolCol.HeaderText = "Linea"
        myBoolCol.Width = 0
        myTableStyle.GridColumnStyles.Add(myBoolCol)

        myBoolCol = New DataGridTextBoxColumn
        myBoolCol.MappingName = "Numero"
        myBoolCol.HeaderText = "Numero"
        myBoolCol.Width = 150
        myTableStyle.GridColumnStyles.Add(myBoolCol)

        myTableStyle.SelectionBackColor = Color.PaleGreen

        dgNotaCredito.ReadOnly = True
        dgNotaCredito.TableStyles.Clear()
        dgNotaCredito.TableStyles.Add(myTableStyle)

    End Sub

    Private Sub AgregarNotaCredito()

        Dim respuesta As Long
        Dim respuestanc As Long
        Dim Seldevolucion, SelImporteNc As String
        Dim Seldevolucion1 As Decimal
        Dim CodigoTipoComprobantenc As Long = 0

        If TextBox33.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage5
            Mensaje("Ingrese un Numero")
            aceptar = False
            TextBox33.Focus()
        Else

            NumNotaCredito = TextBox33.Text

            Dim i As Integer
            For i = 0 To dtNotaCredito.Rows.Count - 1
                If modificarNotaCredito = True AndAlso dtFormaCobro.Rows(lineaCobro).Item("Linea") = dtNotaCredito.Rows(i).Item("Linea") Then Continue For
                If NumNotaCredito = dtNotaCredito.Rows(i).Item("Numero") Then
                    TabControl1.SelectedTab = TabPage5
                    Mensaje("Ya ha ingresado este Número")
                    aceptar = False
                    TextBox33.Focus()
                    Exit Sub
                End If
            Next

            CodigoTipoComprobantenc = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox23.Text, EmpCodigo)
            respuesta = sentFuncion.Validar_Tabla("CODDEVOLUCION", "DEVOLUCION", "NUMDEVOLUCION", TextBox33.Text, EmpCodigo & " AND CODCOMPROBANTE = " & CodigoTipoComprobantenc & " ")
            respuestanc = sentFuncion.Validar_Tabla("CODFORMACOBRO", "CAJANOTACREDITO", "NUMNOTACREDITO = '" & TextBox33.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & CodigoTipoComprobantenc & " ---------- ", "", EmpCodigo)

            If respuesta = 0 Then
                Mensaje("Esta Devolución no fue ingresada al sistema")
                aceptar = False
                Exit Sub
            Else
                Seldevolucion = sentFuncion.Descripcion_Tabla("'') AS LOCO, ISNULL(TOTALDEVOLUCION,0", "DEVOLUCION", "NUMDEVOLUCION = '" & TextBox33.Text.Replace("'", "''") & "'  AND CODCOMPROBANTE = " & CodigoTipoComprobantenc & " AND CODEMPRESA = " & EmpCodigo & " ----------", "", EmpCodigo)
                If respuestanc <> 0 Then
                    SelImporteNc = sentFuncion.Descripcion_Tabla("'') AS LOCO, ISNULL(IMPORTE, 0", "CAJANOTACREDITO", "NUMNOTACREDITO = '" & TextBox33.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & CodigoTipoComprobantenc & " -----", "", EmpCodigo)
                    Seldevolucion1 = CDec(Seldevolucion) - CDec(SelImporteNc)
                    If Seldevolucion1 <= 0 Then
                        Mensaje("La nota de crédito ya fue cancelada")
                        aceptar = False
                        Exit Sub
                    Else
                        TxtMoneda28.Text = ""
                        TxtMoneda28.Text = Seldevolucion1
                        TxtMoneda28.TextoSQL(TxtMoneda28.Text)
                    End If
                Else
                    TxtMoneda28.Text = ""
                    TxtMoneda28.Text = Seldevolucion
                    TxtMoneda28.TextoSQL(TxtMoneda28.Text)
                End If

                LimpiarNotaCredito()

                MakeDatasetNotaCredito()
                MakeStyleNotaCredito()
                MostrarDataGridCaja()
            End If
        End If

    End Sub

    Private Sub EliminaNotaCredito()
        Dim linea As Integer = dtFormaCobro.Rows(lineaCobro).Item("Linea")
        Dim i As Integer
        For i = 0 To dtNotaCredito.Rows.Count - 1
            If dtNotaCredito.Rows(i).Item("Linea") = linea Then
                dtNotaCredito.Rows(i).Delete()
                Exit For
            End If
        Next
    End Sub

    Private Sub SeleccionaNotaCredito()
        Dim row As DataRow = dtNotaCredito.Rows.Find(dtFormaCobro.Rows(lineaCobro).Item("Linea"))
        TextBox33.Text = row.Item("Numero")
    End Sub
#End Region

    Private Sub TxtMoneda12_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda12.TextChanged
        If IsNumeric(TxtMoneda12.Text) = True Then
            importeTotal = CDec(TxtMoneda12.Text)
        Else
            importeTotal = 0
        End If
    End Sub

    Private Sub MonedaPredeterminadaCobro()

        Try

            Dim f As New DataSet
            f = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")

            TextBox24.DataBindings.Clear()
            Label45.DataBindings.Clear()
            Label45.DataBindings.Add(New Binding("Text", f, "Table.DESMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Text", f, "Table.NUMMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Tag", f, "Table.CODMONEDA"))

            codmoneda = TextBox24.Tag
            Me.Moneda = TextBox24.Text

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
            Dim f As New DataSet
            f = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox24.Tag, TextBox5.Text)
            TxtMoneda30.DataBindings.Clear()
            TxtMoneda29.DataBindings.Clear()
            TxtMoneda30.DataBindings.Add(New Binding("Text", f, "Table.Cotizacion1Compra"))
            TxtMoneda29.DataBindings.Add(New Binding("Text", f, "Table.Cotizacion2Compra"))
            TxtMoneda30.DataBindings.Clear()
            TxtMoneda29.DataBindings.Clear()

            DecimalCotizacion()
            TxtMoneda30.TextoSQL(TxtMoneda30.Text)
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        Catch
            TxtMoneda30.Text = ""
            TxtMoneda29.Text = ""

        Finally
            If TxtMoneda30.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try

    End Sub

    Private Sub TextBox23_Validated(sender As Object, e As EventArgs) Handles TextBox23.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox23, Label48, "CODFORCOBRO", "TIPOFORMACOBRO", "DESFORCOBRO", "CAJA = 1 AND NUMFORCOBRO", EmpCodigo))
        codForCobro = TextBox23.Tag
        FormaCobro = TextBox23.Text.Trim
    End Sub
End Class
End Namespace
