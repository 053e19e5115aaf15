Imports System.Data
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Namespace Stock
Partial Public Class Cobro
    Inherits System.Windows.Forms.Form


#Region "Formulario Cobro"

    Private Sub TextBox24_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.Validated
        If TextBox5.Text.Trim <> "" Then
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaCobro, TextBox24, Label55, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)
            If cmdAceptaFormaCobro.Enabled = True Then
                If TextBox24.Text.Trim = "" Then
                    MonedaPredeterminadaCobro()
                    If TxtMoneda37.Text = "" Then
                        TxtMoneda32.Text = Label75.Text
                        TxtMoneda32.Select()
                    Else
                        TxtMoneda32.Text = TxtMoneda37.Text
                        TxtMoneda32.Select()
                    End If
                Else
                    MonedaCotizacionCobro()
                    codmoneda = TextBox24.Tag
                    Moneda = TextBox24.Text
                    DecimalMonedaCobro()
                End If
            End If

            If Moneda = TextBox6.Text Then
                TxtMoneda32.Text = Math.Round(diferencia, canDecimalesFormaCobro)
            Else
                If TxtMoneda1.Text.Trim = "" OrElse TxtMoneda36.Text.Trim = "" Then Exit Sub
                If CDec(TxtMoneda36.Text) = 0 Then Exit Sub
                aux = CDec(TxtMoneda1.Text)
                importeAuxiliar = diferencia * aux
                aux = CDec(TxtMoneda36.Text)
                TxtMoneda32.Text = Math.Round(importeAuxiliar / aux, canDecimalesFormaCobro)
            End If
            TxtMoneda32.TextoSQL(TxtMoneda32.Text)
        End If
    End Sub

    Private Sub TextBox30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox30.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaCobro, TextBox30, Label67, "CODBANCO", "BANCO", "DESBANCO", "NUMBANCO", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox27_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox27.Validated
        If cmdSalirFormaCobro.Enabled = True Then
            If Not TextBox30.Text.Length = 0 And Not TextBox27.Text.Length = 0 Then
                TextBox30.Tag = funcion.Descripcion_Tabla("CODBANCO", "BANCO", "NUMBANCO", TextBox30.Text, EmpCodigo)
                If funcion.Validar_Tabla_cod_string("NUMCHEQUE", "CAJACHEQUESRECIBIDOS", "CODBANCO = " & TextBox30.Tag & " AND NUMCHEQUE", TextBox27.Text.Trim, EmpCodigo) = True Then
                    Mensaje("Este Cheque ya existe en el Banco " & Label67.Text.Trim, WinPopup1)
                    TextBox27.Focus()
                Else
                    Mensaje("Cheque nuevo", WinPopup1)
                End If
            End If
        End If
    End Sub

    Private Sub TextBox28_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox28.Validated
        If cmdAceptaFormaCobro.Enabled = True Then
            If TextBox28.Text.Trim <> "" Then
                If IsDate(TextBox28.Text.Trim) = False Then
                    Mensaje("La fecha esta mal escrita", WinPopup1)
                    TextBox28.Text = ""
                End If
            End If
        End If
    End Sub

    Private Sub TextBox32_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox32.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaCobro, TextBox32, Label68, "CODTARJETA", "TIPOTARJETA", "DESTARJETA", "NUMTIPOTARJE", EmpCodigo), WinPopup1)
    End Sub

    Private Sub MonedaPredeterminadaCobro()
        Try
            Dim Ds As New DataSet
            Ds = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox24.DataBindings.Clear()
            Label55.DataBindings.Clear()
            Label55.DataBindings.Add(New Binding("Text", Ds, "Table.DESMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Text", Ds, "Table.NUMMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Tag", Ds, "Table.CODMONEDA"))
            TextBox24.DataBindings.Clear()
            Label55.DataBindings.Clear()
            codmoneda = TextBox24.Tag
            Moneda = TextBox24.Text
            DecimalMonedaCobro()
            MonedaCotizacionCobro()
        Catch
        Finally
            If TextBox24.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

    Private Sub MonedaCotizacionCobro()
        Try
            Dim Ds As New DataSet
            Ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox24.Tag, Fecha1)
            TxtMoneda36.DataBindings.Clear()
            TxtMoneda34.DataBindings.Clear()
            TxtMoneda36.DataBindings.Add(New Binding("Text", Ds, "Table.Cotizacion1Compra"))
            TxtMoneda34.DataBindings.Add(New Binding("Text", Ds, "Table.Cotizacion2Compra"))
            TxtMoneda36.DataBindings.Clear()
            TxtMoneda34.DataBindings.Clear()
            DecimalCotizacion()
            TxtMoneda36.TextoSQL(TxtMoneda36.Text)
            TxtMoneda34.TextoSQL(TxtMoneda34.Text)
        Catch
            TxtMoneda36.Text = ""
            TxtMoneda34.Text = ""
        Finally
            If TxtMoneda36.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1 & " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

    Private Sub DecimalMonedaCobro()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Moneda, EmpCodigo) = 0 Then
            canDecimalesFormaCobro = 0
        Else
            canDecimalesFormaCobro = CANDECIMALESIMPORTE
        End If
        importeFormaCobro.TxtMonedaDecimales = canDecimalesFormaCobro
        TxtMoneda32.TxtMonedaDecimales = canDecimalesFormaCobro
    End Sub

    Private Sub cmdAceptaFormaCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptaFormaCobro.Click
        AgregarFormaCobro()
    End Sub

    Private Sub cmdEliminaFormaCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminaFormaCobro.Click
        EliminarDetalleFormaPago()
    End Sub

    Private Sub MostrarDataGridFormaPago()
        Try
            dgFormaCobro.DataSource = Nothing
            dgCheque.DataSource = Nothing
            dgTarjeta.DataSource = Nothing
            dgNotaCredito.DataSource = Nothing
            Select Case TabControl1.SelectedIndex
                Case 0
                    If dtFormaCobro.Rows.Count <> 0 Then
                        dgFormaCobro.DataSource = dtFormaCobro
                        Dim row As Integer = dtFormaCobro.Rows.Count - 1
                        Dim dc As New DataGridCell(row, 0)
                        dgFormaCobro.CurrentCell = dc
                    Else
                        dgFormaCobro.TableStyles.Clear()
                        dgFormaCobro.DataSource = Nothing
                    End If

                Case 1
                    If dtCheque.Rows.Count <> 0 Then
                        dgCheque.DataSource = dtCheque
                        Dim row As Integer = dtCheque.Rows.Count - 1
                        Dim dc As New DataGridCell(row, 0)
                        dgCheque.CurrentCell = dc
                    Else
                        dgCheque.TableStyles.Clear()
                        dgCheque.DataSource = Nothing
                    End If

                Case 2
                    If dtTarjeta.Rows.Count <> 0 Then
                        dgTarjeta.DataSource = dtTarjeta
                        Dim row As Integer = dtTarjeta.Rows.Count - 1
                        Dim dc As New DataGridCell(row, 0)
                        dgTarjeta.CurrentCell = dc
                    Else
                        dgTarjeta.TableStyles.Clear()
                        dgTarjeta.DataSource = Nothing
                    End If

                Case 3
                    If dtNotaCredito.Rows.Count <> 0 Then
                        dgNotaCredito.DataSource = dtNotaCredito
                        Dim row As Integer = dtNotaCredito.Rows.Count - 1
                        Dim dc As New DataGridCell(row, 0)
                        dgNotaCredito.CurrentCell = dc
                    Else
                        dgNotaCredito.TableStyles.Clear()
                        dgNotaCredito.DataSource = Nothing
                    End If
            End Select
        Catch ex As Exception
        Finally
        End Try
    End Sub

    Private Sub AgregarCheque()
        Dim fila As Integer
        If TextBox30.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese un Banco", WinPopup1)
            aceptar = False
            TextBox30.Focus()
            Exit Sub
        End If
        If TextBox27.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese un Numero", WinPopup1)
            aceptar = False
            TextBox27.Focus()
            Exit Sub
        End If
        If TextBox1.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese un Estado", WinPopup1)
            aceptar = False
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox26.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese un Librador", WinPopup1)
            aceptar = False
            TextBox26.Focus()
            Exit Sub
        End If
        If TextBox28.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese un Vencimiento", WinPopup1)
            aceptar = False
            TextBox28.Focus()
            Exit Sub
        End If
        codBanco = TextBox30.Tag
        Banco = Label67.Text.Trim
        Cheque = TextBox27.Text.Trim
        For fila = 0 To dtCheque.Rows.Count - 1
            If modificarCheque = True Then
                If dtFormaCobro.Rows(lineaCobro).Item("Linea") <> dtCheque.Rows(fila).Item("Linea") Then
                    If codBanco = dtCheque.Rows(fila).Item("CodBanco") Then
                        If Cheque = dtCheque.Rows(fila).Item("Numero") Then
                            TabControl1.SelectedTab = TabPage3
                            Mensaje("Ya ha ingresado este Cheque", WinPopup1)
                            aceptar = False
                            TextBox27.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            Else
                If codBanco = dtCheque.Rows(fila).Item("CodBanco") Then
                    If Cheque = dtCheque.Rows(fila).Item("Numero") Then
                        TabControl1.SelectedTab = TabPage3
                        Mensaje("Ya ha ingresado este Cheque", WinPopup1)
                        aceptar = False
                        TextBox27.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next
        codEstado = TextBox1.Tag
        Librador = TextBox26.Text.Trim
        Fecha = TextBox28.Text.Trim
        LimpiarCheque()
        MakeDatasetCheque()
        MakeStyleCheque()
        MostrarDataGridCaja()
    End Sub

    Public Sub LimpiarCheque()
        TextBox1.Text = ""
        TextBox30.Text = ""
        TextBox27.Text = ""
        TextBox26.Text = ""
        TextBox28.Text = ""
        CodDebito = 0
        Label3.Text = ""
        Label67.Text = ""
    End Sub

    Public Sub LimpiarTarjeta()
        TextBox32.Text = ""
        TextBox31.Text = ""
        Label68.Text = ""
    End Sub

    Public Sub LimpiarNotaCredito()
        TextBox33.Text = ""
    End Sub

    Private Sub CargarCheque()
        Dim Ds As DataTable

        Ds = sentVentas.DsRecorrerCheque(funcion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), EmpCodigo))
        dtCheque.Rows.Clear()
        Try
            Dim i As Integer
            For i = 0 To Ds.Rows.Count - 1
                lineaCobro = Ds.Rows(i).Item("CODFORMACOBRO")
                codBanco = Ds.Rows(i).Item("CODBANCO")
                Banco = Ds.Rows(i).Item("DESBANCO")
                Cheque = Ds.Rows(i).Item("NUMCHEQUE")
                codEstado = Ds.Rows(i).Item("CODESTADO")
                Librador = Ds.Rows(i).Item("LIBRADOR")
                Fecha = Ds.Rows(i).Item("VENCIMIENTO")
                MakeDatasetCheque()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MakeStyleCheque()
            MostrarDataGridFormaPago()
        End Try
    End Sub

    Private Sub MakeTableCheque()
        dtCheque = New DataTable("dtCheque")
        dtCheque.Clear()
        Dim pk(1) As DataColumn
        Dim cLinea, cCodBanco, cBanco, cNumero, cCodEstado, cLibrador, cVencimiento As DataColumn

        cLinea = New DataColumn("Linea")
        cLinea.DataType = System.Type.GetType("System.Int32")

        cCodBanco = New DataColumn("CodBanco")
        cCodBanco.DataType = System.Type.GetType("System.Int32")

        cBanco = New DataColumn("Banco")
        cBanco.DataType = System.Type.GetType("System.String")

        cNumero = New DataColumn("Numero")
        cNumero.DataType = System.Type.GetType("System.String")

        cCodEstado = New DataColumn("CodEstado")
        cCodEstado.DataType = System.Type.GetType("System.Int32")

        cLibrador = New DataColumn("Librador")
        cLibrador.DataType = System.Type.GetType("System.String")

        cVencimiento = New DataColumn("Vencimiento")
        cVencimiento.DataType = System.Type.GetType("System.String")

        dtCheque.Columns.Add(cLinea)
        pk(0) = cLinea
        dtCheque.PrimaryKey = pk

        dtCheque.Columns.Add(cCodBanco)
        dtCheque.Columns.Add(cBanco)
        dtCheque.Columns.Add(cNumero)
        dtCheque.Columns.Add(cCodEstado)
        dtCheque.Columns.Add(cLibrador)
        dtCheque.Columns.Add(cVencimiento)
    End Sub

    Private Sub MakeDatasetCheque()
        If modificarCheque = True Then
            Dim fila As Integer
            For fila = 0 To dtCheque.Rows.Count - 1
                If dtFormaCobro.Rows(lineaCobro).Item("Linea") = dtCheque.Rows(fila).Item("Linea") Then
                    dtCheque.Rows(fila).Item("CodBanco") = codBanco
                    dtCheque.Rows(fila).Item("Banco") = Banco
                    dtCheque.Rows(fila).Item("Numero") = Cheque
                    dtCheque.Rows(fila).Item("CodEstado") = codEstado
                    dtCheque.Rows(fila).Item("Librador") = Librador
                    dtCheque.Rows(fila).Item("Vencimiento") = Fecha
                    Exit For
                End If
            Next
        Else
            Dim fila2 As Integer = dtCheque.Rows.Count + 1
            Dim dr As DataRow = dtCheque.NewRow
            dr("Linea") = lineaCobro
            dtCheque.Rows.Add(dr)
            dtCheque.Rows(fila2 - 1).Item("Linea") = lineaCobro
            dtCheque.Rows(fila2 - 1).Item("CodBanco") = codBanco
            dtCheque.Rows(fila2 - 1).Item("Banco") = Banco
            dtCheque.Rows(fila2 - 1).Item("Numero") = Cheque
            dtCheque.Rows(fila2 - 1).Item("CodEstado") = codEstado
            dtCheque.Rows(fila2 - 1).Item("Librador") = Librador
            dtCheque.Rows(fila2 - 1).Item("Vencimiento") = Fecha
        End If
    End Sub

    Private Sub MakeStyleCheque()
        Dim ts1 As New DataGridTableStyle
        Dim TextCol As DataGridTextBoxColumn
        ts1.MappingName = "dtCheque"
        ts1.AlternatingBackColor = Color.LightGray
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Linea"
        TextCol.HeaderText = "Linea"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Banco"
        TextCol.HeaderText = "Banco"
        TextCol.Width = 300
        ts1.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Numero"
        TextCol.HeaderText = "Numero"
        TextCol.Width = 300
        ts1.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Vencimiento"
        TextCol.HeaderText = "Vencimiento"
        TextCol.Width = 200
        ts1.GridColumnStyles.Add(TextCol)
        ts1.SelectionBackColor = Color.PaleGreen
        dgCheque.ReadOnly = True
        dgCheque.TableStyles.Clear()
        dgCheque.TableStyles.Add(ts1)
    End Sub

    Private Sub EliminaCheque()
        Dim linea As Integer = dtFormaCobro.Rows(lineaCobro).Item("LIN")
        Dim f As Integer
        For f = 0 To dtCheque.Rows.Count - 1
            If dtCheque.Rows(f).Item("Linea") = linea Then
                dtCheque.Rows(f).Delete()
                Exit For
            End If
        Next
        modificarCheque = False
    End Sub

    Private Sub SeleccionaCheque()
        Dim dr As DataRow = dtCheque.Rows.Find(dtFormaCobro.Rows(lineaCobro).Item("Linea"))
        TextBox30.Tag = dr.Item("CodBanco")
        TextBox30.Text = funcion.Descripcion_Tabla("NUMBANCO", "BANCO", "CODBANCO", TextBox30.Tag, EmpCodigo)
        Label67.Text = dr.Item("Banco")
        TextBox27.Text = dr.Item("Numero")
        TextBox1.Tag = dr.Item("CodEstado")
        TextBox1.Text = funcion.Descripcion_Tabla("NUMESTADO", "ESTADOCHEQUE", "CODESTADO", TextBox1.Tag, EmpCodigo)
        Label3.Text = funcion.Descripcion_Tabla("DESESTADO", "ESTADOCHEQUE", "CODESTADO", TextBox1.Tag, EmpCodigo)
        TextBox26.Text = dr.Item("Librador")
        TextBox28.Text = dr.Item("Vencimiento")
    End Sub

    Private Sub CargarTarjeta()
        Dim Ds As DataTable
        Ds = sentVentas.DsRecorrerTarjeta(funcion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), EmpCodigo))
        dtTarjeta.Rows.Clear()
        Try
            Dim i As Integer
            For i = 0 To Ds.Rows.Count - 1
                lineaCobro = Ds.Rows(i).Item("CODFORMACOBRO")
                CodTarjeta = Ds.Rows(i).Item("CODTARJETA")
                TipoTarjeta = Ds.Rows(i).Item("DESTARJETA")
                Tarjeta = Ds.Rows(i).Item("NUMTARJETA")
                MakeDatasetTarjeta()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MakeStyleTarjeta()
            MostrarDataGridFormaPago()
        End Try
    End Sub

    Private Sub MakeTableTarjeta()
        dtTarjeta = New DataTable("dtTarjeta")
        dtTarjeta.Clear()
        Dim pk(1) As DataColumn
        Dim cLinea, cCodTarjeta, cNumTarjeta, cTipoTarjeta, cNumero As DataColumn

        cLinea = New DataColumn("Linea")
        cLinea.DataType = System.Type.GetType("System.Int32")

        cCodTarjeta = New DataColumn("CodTarjeta")
        cCodTarjeta.DataType = System.Type.GetType("System.Int32")

        cNumTarjeta = New DataColumn("NumTarjeta")
        cNumTarjeta.DataType = System.Type.GetType("System.String")

        cTipoTarjeta = New DataColumn("TipoTarjeta")
        cTipoTarjeta.DataType = System.Type.GetType("System.String")

        cNumero = New DataColumn("Numero")
        cNumero.DataType = System.Type.GetType("System.String")

        dtTarjeta.Columns.Add(cLinea)
        pk(0) = cLinea
        dtTarjeta.PrimaryKey = pk

        dtTarjeta.Columns.Add(cCodTarjeta)
        dtTarjeta.Columns.Add(cNumTarjeta)
        dtTarjeta.Columns.Add(cTipoTarjeta)
        dtTarjeta.Columns.Add(cNumero)
    End Sub

#End Region
End Class
End Namespace
