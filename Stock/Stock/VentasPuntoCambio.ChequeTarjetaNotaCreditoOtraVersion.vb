Imports System.Data.SqlClient

Namespace Stock
Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form

#Region "Cheque Recibido"
    Private Sub CargarCheque()
        dtCheque.Rows.Clear()
        Dim drv2 As SqlDataReader
        drv2 = sentVentasPunto.DsRecorrerCheque(sentFuncion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), Principal.EmpCodigo))
        Try
            Do While (drv2.Read)
                lineaCobro = drv2("CODFORMACOBRO")
                codBanco = drv2("CODBANCO")
                Banco = drv2("DESBANCO")
                Cheque = drv2("NUMCHEQUE")
                codEstado = drv2("CODESTADO")
                Librador = drv2("LIBRADOR")
                Fecha = drv2("VENCIMIENTO")
                MakeDatasetCheque()
            Loop
            dgCheque.CaptionText = "Cheques Recibidos"
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            drv2.Close()
            MakeStyleCheque()
            MostrarDataGridCaja()
        End Try
    End Sub
    Private Sub MakeTableCheque()
        dtCheque = New DataTable("dtCheque")
        dtCheque.Clear()
        Dim pk(1) As DataColumn
        Dim columnLinea As New DataColumn("Linea", GetType(System.Int32))
        Dim columnCodBanco As New DataColumn("CodBanco", GetType(System.Int32))
        Dim columnBanco As New DataColumn("Banco", GetType(System.String))
        Dim columnNumero As New DataColumn("Numero", GetType(System.String))
        Dim columnCodEstado As New DataColumn("CodEstado", GetType(System.Int32))
        Dim columnLibrador As New DataColumn("Librador", GetType(System.String))
        Dim columnVencimiento As New DataColumn("Vencimiento", GetType(System.String))
        dtCheque.Columns.Add(columnLinea)
        pk(0) = columnLinea
        dtCheque.PrimaryKey = pk
        dtCheque.Columns.Add(columnCodBanco)
        dtCheque.Columns.Add(columnBanco)
        dtCheque.Columns.Add(columnNumero)
        dtCheque.Columns.Add(columnCodEstado)
        dtCheque.Columns.Add(columnLibrador)
        dtCheque.Columns.Add(columnVencimiento)
    End Sub
    Private Sub MakeDatasetCheque()
        If modificarCheque = True Then
            For y As Integer = 0 To dtCheque.Rows.Count - 1
                If dtFormaCobro.Rows(lineaCobro).Item("Linea") = dtCheque.Rows(y).Item("Linea") Then
                    dtCheque.Rows(y).Item("CodBanco") = codBanco
                    dtCheque.Rows(y).Item("Banco") = Banco
                    dtCheque.Rows(y).Item("Numero") = Cheque
                    dtCheque.Rows(y).Item("CodEstado") = codEstado
                    dtCheque.Rows(y).Item("Librador") = Librador
                    dtCheque.Rows(y).Item("Vencimiento") = Fecha
                    Exit For
                End If
            Next
        Else
            Dim Row3 As DataRow
            Dim paso As Integer = dtCheque.Rows.Count + 1
            Row3 = dtCheque.NewRow
            Row3("Linea") = lineaCobro
            dtCheque.Rows.Add(Row3)
            dtCheque.Rows(paso - 1)("Linea") = lineaCobro
            dtCheque.Rows(paso - 1)("CodBanco") = codBanco
            dtCheque.Rows(paso - 1)("Banco") = Banco
            dtCheque.Rows(paso - 1)("Numero") = Cheque
            dtCheque.Rows(paso - 1)("CodEstado") = codEstado
            dtCheque.Rows(paso - 1)("Librador") = Librador
            dtCheque.Rows(paso - 1)("Vencimiento") = Fecha
        End If
    End Sub
    Private Sub MakeStyleCheque()
        Dim TableStyle As New DataGridTableStyle()
        TableStyle.MappingName = "dtCheque"
        TableStyle.AlternatingBackColor = Color.LightGray
        Dim TextCol As New DataGridTextBoxColumn()
        TextCol.MappingName = "Linea"
        TextCol.HeaderText = "Linea"
        TextCol.Width = 0
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Banco"
        TextCol.HeaderText = "Banco"
        TextCol.Width = 100
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Numero"
        TextCol.HeaderText = "Numero"
        TextCol.Width = 110
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Vencimiento"
        TextCol.HeaderText = "Vcto"
        TextCol.Width = 95
        TableStyle.GridColumnStyles.Add(TextCol)
        TableStyle.SelectionBackColor = Color.PaleGreen
        Me.dgCheque.ReadOnly = True
        Me.dgCheque.TableStyles.Clear()
        Me.dgCheque.TableStyles.Add(TableStyle)
    End Sub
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
            Banco = Label55.Text.Trim
            Cheque = TextBox27.Text.Trim
            For i As Integer = 0 To dtCheque.Rows.Count - 1
                If modificarCheque Then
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
            Fecha = TextBox28.Text.Trim
            LimpiarCheque()
            MakeDatasetCheque()
            MakeStyleCheque()
            MostrarDataGridCaja()
        End If
    End Sub
    Private Sub EliminaCheque()
        Dim linea As Integer = dtFormaCobro.Rows(lineaCobro).Item("Linea")
        For i As Integer = 0 To dtCheque.Rows.Count - 1
            If dtCheque.Rows(i).Item("Linea") = linea Then
                dtCheque.Rows(i).Delete()
                Exit For
            End If
        Next
        modificarCheque = False
    End Sub
    Private Sub SeleccionaCheque()
        Dim a As DataRow
        a = dtCheque.Rows.Find(dtFormaCobro.Rows(lineaCobro).Item("Linea"))
        TextBox30.Tag = a("CodBanco")
        TextBox30.Text = sentFuncion.Descripcion_Tabla("NUMBANCO", "BANCO", "CODBANCO", TextBox30.Tag, Principal.EmpCodigo)
        Label55.Text = a("Banco")
        TextBox27.Text = a("Numero")
        TextBox29.Tag = a("CodEstado")
        TextBox29.Text = sentFuncion.Descripcion_Tabla("NUMESTADO", "ESTADOCHEQUE", "CODESTADO", TextBox29.Tag, Principal.EmpCodigo)
        Label51.Text = sentFuncion.Descripcion_Tabla("DESESTADO", "ESTADOCHEQUE", "CODESTADO", TextBox29.Tag, Principal.EmpCodigo)
        TextBox26.Text = a("Librador")
        TextBox28.Text = a("Vencimiento")
    End Sub
#End Region
#Region "Tarjeta"
    Private Sub CargarTarjeta()
        dtTarjeta.Rows.Clear()
        Dim drv2 As SqlDataReader
        drv2 = sentVentasPunto.DsRecorrerTarjeta(sentFuncion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), Principal.EmpCodigo))
        Try
            Do While (drv2.Read)
                lineaCobro = drv2("CODFORMACOBRO")
                codTarjeta = drv2("CODTARJETA")
                TipoTarjeta = drv2("DESTARJETA")
                Tarjeta = drv2("NUMTARJETA")
                cantidadcuotasTar = Nothing
                vencimientotar = ""
                MakeDatasetTarjeta()
            Loop
            dgTarjeta.CaptionText = "Tarjetas"
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            drv2.Close()
            MakeStyleTarjeta()
            MostrarDataGridCaja()
        End Try
    End Sub
    Private Sub MakeTableTarjeta()
        dtTarjeta = New DataTable("dtTarjeta")
        dtTarjeta.Clear()
        Dim pk(1) As DataColumn
        Dim columnLinea As New DataColumn("Linea", GetType(System.Int32))
        Dim columnCodTarjeta As New DataColumn("CodTarjeta", GetType(System.Int32))
        Dim columnTipoTarjeta As New DataColumn("TipoTarjeta", GetType(System.String))
        Dim columnNumero As New DataColumn("Numero", GetType(System.String))
        Dim columnCuotas As New DataColumn("Cuotas", GetType(System.Int32))
        Dim columnVencimiento As New DataColumn("Vencimiento", GetType(System.String))
        dtTarjeta.Columns.Add(columnLinea)
        pk(0) = columnLinea
        dtTarjeta.PrimaryKey = pk
        dtTarjeta.Columns.Add(columnCodTarjeta)
        dtTarjeta.Columns.Add(columnTipoTarjeta)
        dtTarjeta.Columns.Add(columnNumero)
        dtTarjeta.Columns.Add(columnCuotas)
        dtTarjeta.Columns.Add(columnVencimiento)
    End Sub
    Private Sub MakeDatasetTarjeta()
        If modificarTarjeta = True Then
            For y As Integer = 0 To dtTarjeta.Rows.Count - 1
                If dtFormaCobro.Rows(lineaCobro).Item("Linea") = dtTarjeta.Rows(y).Item("Linea") Then
                    dtTarjeta.Rows(y).Item("CodTarjeta") = codTarjeta
                    dtTarjeta.Rows(y).Item("TipoTarjeta") = TipoTarjeta
                    dtTarjeta.Rows(y).Item("Numero") = Tarjeta
                    dtTarjeta.Rows(y).Item("cuotas") = cantidadcuotasTar
                    dtTarjeta.Rows(y).Item("vencimiento") = vencimientotar
                    Exit For
                End If
            Next
        Else
            Dim Row3 As DataRow
            Dim paso As Integer = dtTarjeta.Rows.Count + 1
            Row3 = dtTarjeta.NewRow
            Row3("Linea") = lineaCobro
            dtTarjeta.Rows.Add(Row3)
            dtTarjeta.Rows(paso - 1)("Linea") = lineaCobro
            dtTarjeta.Rows(paso - 1)("CodTarjeta") = codTarjeta
            dtTarjeta.Rows(paso - 1)("TipoTarjeta") = TipoTarjeta
            dtTarjeta.Rows(paso - 1)("Numero") = Tarjeta
            dtTarjeta.Rows(paso - 1)("cuotas") = cantidadcuotasTar
            dtTarjeta.Rows(paso - 1)("vencimiento") = vencimientotar
        End If
    End Sub
    Private Sub MakeStyleTarjeta()
        Dim TableStyle As New DataGridTableStyle()
        TableStyle.MappingName = "dtTarjeta"
        TableStyle.AlternatingBackColor = Color.LightGray
        Dim TextCol As New DataGridTextBoxColumn()
        TextCol.MappingName = "Linea"
        TextCol.HeaderText = "Linea"
        TextCol.Width = 0
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "TipoTarjeta"
        TextCol.HeaderText = "Tipo"
        TextCol.Width = 150
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Numero"
        TextCol.HeaderText = "Numero"
        TextCol.Width = 150
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Cuotas"
        TextCol.HeaderText = "Cuotas"
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Vencimiento"
        TextCol.HeaderText = "Vencimiento"
        TextCol.Width = 100
        TableStyle.GridColumnStyles.Add(TextCol)
        TableStyle.SelectionBackColor = Color.PaleGreen
        Me.dgTarjeta.ReadOnly = True
        Me.dgTarjeta.TableStyles.Clear()
        Me.dgTarjeta.TableStyles.Add(TableStyle)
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
            For i As Integer = 0 To dtTarjeta.Rows.Count - 1
                If codTarjeta = dtTarjeta.Rows(i).Item("CodTarjeta") AndAlso (Not modificarTarjeta OrElse dtFormaCobro.Rows(lineaCobro).Item("Linea") <> dtTarjeta.Rows(i).Item("Linea")) Then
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
        For i As Integer = 0 To dtTarjeta.Rows.Count - 1
            If dtTarjeta.Rows(i).Item("Linea") = linea Then
                dtTarjeta.Rows(i).Delete()
                Exit For
            End If
        Next
    End Sub
    Private Sub SeleccionaTarjeta()
        Dim a As DataRow
        a = dtTarjeta.Rows.Find(dtFormaCobro.Rows(lineaCobro).Item("Linea"))
        TextBox32.Tag = a("CodTarjeta")
        TextBox32.Text = a("TipoTarjeta")
        Label56.Text = sentFuncion.Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "CODTARJETA", TextBox32.Tag, Principal.EmpCodigo)
        TextBox31.Text = a("Numero")
    End Sub
#End Region
#Region "Nota de Crédito"
    Private Sub CargarNotaCredito()
        dtNotaCredito.Rows.Clear()
        Dim drv2 As SqlDataReader
        drv2 = sentVentasPunto.DsRecorrerNotaCredito(sentFuncion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), Principal.EmpCodigo))
        Try
            Do While (drv2.Read)
                lineaCobro = drv2("CODFORMACOBRO")
                NumNotaCredito = drv2("NUMNOTACREDITO")
                MakeDatasetNotaCredito()
            Loop
            dgNotaCredito.CaptionText = "Notas de Crédito"
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            drv2.Close()
            MakeStyleNotaCredito()
            MostrarDataGridCaja()
        End Try
    End Sub
    Private Sub MakeTableNotaCredito()
        dtNotaCredito = New DataTable("dtNotaCredito")
        dtNotaCredito.Clear()
        Dim pk(1) As DataColumn
        Dim columnLinea As New DataColumn("Linea", GetType(System.Int32))
        Dim columnCodComprobante As New DataColumn("CodComprobante", GetType(System.Int32))
        Dim columnnumero As New DataColumn("Numero", GetType(System.String))
        dtNotaCredito.Columns.Add(columnLinea)
        pk(0) = columnLinea
        dtNotaCredito.PrimaryKey = pk
        dtNotaCredito.Columns.Add(columnCodComprobante)
        dtNotaCredito.Columns.Add(columnnumero)
    End Sub
    Private Sub MakeDatasetNotaCredito()
        auxtipocomprobante = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO = '" & TextBox23.Text.Replace("'", "''") & "' AND CODEMPRESA = " & Principal.EmpCodigo & " ----------", "", Principal.EmpCodigo)
        If modificarNotaCredito = True Then
            For y As Integer = 0 To dtNotaCredito.Rows.Count - 1
                If dtFormaCobro.Rows(lineaCobro).Item("Linea") = dtNotaCredito.Rows(y).Item("Linea") Then
                    dtNotaCredito.Rows(y).Item("Numero") = NumNotaCredito
                    dtNotaCredito.Rows(y).Item("CodComprobante") = auxtipocomprobante
                    Exit For
                End If
            Next
        Else
            Dim Row3 As DataRow
            Dim paso As Integer = dtNotaCredito.Rows.Count + 1
            Row3 = dtNotaCredito.NewRow
            Row3("Linea") = lineaCobro
            dtNotaCredito.Rows.Add(Row3)
            dtNotaCredito.Rows(paso - 1)("Linea") = lineaCobro
            dtNotaCredito.Rows(paso - 1)("Numero") = NumNotaCredito
            dtNotaCredito.Rows(paso - 1)("CodComprobante") = auxtipocomprobante
        End If
    End Sub
    Private Sub MakeStyleNotaCredito()
        Dim TableStyle As New DataGridTableStyle()
        TableStyle.MappingName = "dtNotaCredito"
        TableStyle.AlternatingBackColor = Color.LightGray
        Dim TextCol As New DataGridTextBoxColumn()

        TextCol.MappingName = "Linea"
        TextCol.HeaderText = "Linea"
        TextCol.Width = 0
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn()

        TextCol.MappingName = "Numero"
        TextCol.HeaderText = "Numero"
        TextCol.Width = 150
        TableStyle.GridColumnStyles.Add(TextCol)
        TableStyle.SelectionBackColor = Color.PaleGreen
        Me.dgNotaCredito.ReadOnly = True
        Me.dgNotaCredito.TableStyles.Clear()
        Me.dgNotaCredito.TableStyles.Add(TableStyle)
    End Sub
    Private Sub AgregarNotaCredito()
        Dim sumaDevoluciones As Long = 0
        Dim sumacobranza As Long = 0
        Dim Importe As String = ""
        Dim Monto As String
        Dim cobranza As Decimal
        Dim lcodcomppro As Long = 0
        If TextBox33.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage5
            Mensaje("Ingrese un Numero")
            aceptar = False
            TextBox33.Focus()
        Else
            NumNotaCredito = TextBox33.Text
            lcodcomppro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO = '" & TextBox23.Text.Replace("'", "''") & "' AND CODEMPRESA = " & Principal.EmpCodigo & " ----------", "", Principal.EmpCodigo)
            sumaDevoluciones = sentFuncion.Validar_Tabla("CODDEVOLUCION", "DEVOLUCION", "NUMDEVOLUCION = '" & TextBox33.Text.Replace("'", "''") & "' AND CODEMPRESA = " & Principal.EmpCodigo & " AND CODCOMPROBANTE = " & lcodcomppro & " ----------", "", Principal.EmpCodigo)
            sumacobranza = sentFuncion.Validar_Tabla("CODFORMACOBRO", "CAJANOTACREDITO", "NUMNOTACREDITO = '" & TextBox33.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & lcodcomppro & " ---------- ", "", Principal.EmpCodigo)
            If sumaDevoluciones = 0 Then
                Mensaje("Esta Devolución no fue ingresada al sistema")
                aceptar = False
                Exit Sub
            Else
                Monto = sentFuncion.Descripcion_Tabla("'') AS LOCO, ISNULL(TOTALDEVOLUCION,0", "DEVOLUCION", "NUMDEVOLUCION = '" & TextBox33.Text.Replace("'", "''") & "'  AND CODCOMPROBANTE = " & lcodcomppro & " AND CODEMPRESA = " & Principal.EmpCodigo & " ----------", "", Principal.EmpCodigo)
                If sumacobranza <> 0 Then
                    Importe = sentFuncion.Descripcion_Tabla("'') AS LOCO, ISNULL(IMPORTE, 0", "CAJANOTACREDITO", "NUMNOTACREDITO = '" & TextBox33.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & lcodcomppro & " -----", "", Principal.EmpCodigo)
                    cobranza = CDec(Monto) - CDec(Importe)
                    If cobranza <= 0 Then
                        Mensaje("La nota de crédito ya fue cancelada")
                        aceptar = False
                        Exit Sub
                    Else
                        TxtMoneda28.Text = ""
                        TxtMoneda28.Text = cobranza
                        TxtMoneda28.TextoSQL(TxtMoneda28.Text)
                    End If
                Else
                    TxtMoneda28.Text = ""
                    TxtMoneda28.Text = Monto
                    TxtMoneda28.TextoSQL(TxtMoneda28.Text)
                End If
            End If
            For i As Integer = 0 To dtNotaCredito.Rows.Count - 1
                If NumNotaCredito = dtNotaCredito.Rows(i).Item("Numero") AndAlso (Not modificarNotaCredito OrElse dtFormaCobro.Rows(lineaCobro).Item("Linea") <> dtNotaCredito.Rows(i).Item("Linea")) Then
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
            MostrarDataGridCaja()
        End If
    End Sub
#End Region
End Class
End Namespace
