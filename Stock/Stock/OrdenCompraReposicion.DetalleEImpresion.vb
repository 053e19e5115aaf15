Imports System.Data.SqlClient

Namespace Stock
Partial Public Class OrdenCompraReposicion
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region

    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", vbQuestion + vbYesNo, "Orden de Compra") = vbYes Then
                Dim Ds As New DataSet
                Dim i As Integer
                i = Linea - 1
                Linea = 0
                Try
                    detOrdenCompra.Rows(i).Delete()
                Catch e As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try

                For i = 0 To detOrdenCompra.Rows.Count - 1
                    detOrdenCompra.Rows(i).Item("Lin") = i + 1
                Next
                EstadoDetalle = 0
                MakeTotales()
                If detOrdenCompra.Rows.Count = 0 Then
                    TextBox6.ReadOnly = False
                    TxtMoneda1.ReadOnly = False
                    TxtMoneda2.ReadOnly = False
                End If
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
        End If
        If Not detOrdenCompra.Rows.Count = 0 Then
            dgDetalle.DataSource = detOrdenCompra
            Dim IR As Integer = detOrdenCompra.Rows.Count - 1
            Dim Celda As DataGridCell
            Celda = New DataGridCell(IR, 0)
            dgDetalle.CurrentCell = Celda
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub


    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If Not cmdGrabar.Enabled Then
            cmdNuevo.Focus() : Exit Sub
        End If
        Try
            Dim miDataGrid As DataGrid
            miDataGrid = CType(sender, DataGrid)
            Dim HTI As DataGrid.HitTestInfo = miDataGrid.HitTest(e.X, e.Y)

            Linea = dgDetalle.Item(HTI.Row, 0)
            dgDetalle.Select(HTI.Row)
            CargarLinea()
        Catch
        Finally
        End Try
    End Sub

    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub

    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub MakeTotales()
        Dim i As Integer
        Dim cantidad, precio, total, TotalTotal As Decimal
        For i = 1 To detOrdenCompra.Rows.Count
            precio = detOrdenCompra.Rows(i - 1).Item("COSTO")
            cantidad = detOrdenCompra.Rows(i - 1).Item("CANTIDAD")
            total = cantidad * precio
            TotalTotal += total
        Next
        TxtMoneda12.Text = TotalTotal
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
    End Sub

    Public Sub ImprimirComprobante()
        Ver = New VerInformes
        reporte = New Reportes.impOrdenCompraReposicion
        reporte.SetDataSource(informe.ImpOrdenCompra(Val(TextBox1.Text), Candecimales))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub ImprimirComprobanteDirecto()
        Dim m_objDoc As System.Drawing.Printing.PrintDocument
        If MsgBox("¿Desea imprimir este comprobante?", vbQuestion + vbYesNo, "Orden de Compra") = vbYes Then
            Do Until nomImpresora <> "" 'buscar impresora x defecto.
                Mensaje("No ha seleccionado una impresora", WinPopup1)
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.Critical + MsgBoxStyle.OKCancel, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    m_objDoc = New Printing.PrintDocument
                    m_objDoc.PrinterSettings.PrinterName = nomImpresora
                    If m_objDoc.PrinterSettings.IsValid() Then
                    Else
                        Mensaje("La impresora especificada no es válida", WinPopup1)
                        nomImpresora = ""
                    End If
                    m_objDoc.Dispose()
                Else
                    Exit Do
                End If
            Loop
            If (nomImpresora = "") Then
                Mensaje("Comprobante no impreso", WinPopup1)
            Else
                Mensaje("Imprimiendo comprobante", WinPopup1)
                reporte = New Reportes.impOrdenCompraReposicion
                reporte.SetDataSource(informe.ImpOrdenCompra(Val(TextBox1.Text), Candecimales))
                reporte.PrintOptions.PrinterName = nomImpresora
                reporte.PrintToPrinter(1, False, 0, 0)
            End If
        End If
    End Sub

    Public Sub Imprimir_Transferencia(ByVal CodTransferencia As String, Optional ByVal Reimpresion As Byte = 0)
        Dim reporte As Object
        Dim Info As New SentInformes.Informes
        Dim v As VerInformes
        Dim tablaItems As New DataTable
        Dim NumOrden, CodReposicion, Filtro As String
        If MsgBox("¿Desea imprimir las Transferencias generadas por Reposicion Automatica?", vbQuestion + vbYesNo, "Orden de Compra") = vbYes Then
            NumOrden = funcion.Descripcion_Tabla("CODORDENCOMPRA", "ORDENCOMPRA", "NUMORDENCOMPRA", Textbox4.Text, EmpCodigo)
            CodReposicion = funcion.ExecuteScalar("SELECT CODREPOSICION FROM ORDENREPOSICIONDETALLE WHERE CODORDENCOMPRA = " & NumOrden & " ")
            reporte = New Reportes.infTransferenciasRep
            reporte.SetDataSource(Info.infTransferenciasReposicion(Filtro, CodReposicion, EmpCodigo))

            v = New VerInformes
            v.MyCrystalReportViewer1.DisplayGroupTree = False
            v.MyCrystalReportViewer1.ReportSource = reporte
            v.WindowState = FormWindowState.Maximized
            v.Show()
        End If
    End Sub

    Public Sub ControlCargaTransferencias()
        If MsgBox("¿Desea imprimir las Transferencias generadas?", vbQuestion + vbYesNo, "Orden de Compra") = vbYes Then
            Ver = New VerInformes
            reporte = New Reportes.infControlCargaTransferenciasRep
            reporte.SetDataSource(informe.infControlCargaTransferenciasRep(TextBox6.Tag, TxtMoneda1.Text, Candecimales, TextBox5.Tag, TextBox5.Text, EmpCodigo))
            Ver.MyCrystalReportViewer1.DisplayGroupTree = False
            Ver.MyCrystalReportViewer1.ReportSource = reporte
            Ver.WindowState = FormWindowState.Maximized
            Ver.Show()
        End If
    End Sub

    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case 120 ' si es F9
                Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
        End Select
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub


    Private Sub ArmarCondicion()
        condicionCCR = ""
        condicionCCR = ("INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = ED.CODPRODUCTO WHERE CODESTADISTICO = " & TextBox1.Tag & " ")
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim permitidos As Object
        permitidos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789*" & Chr(8) & Chr(13) & Chr(32)
        If InStr(CStr(permitidos), Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If Not TextBox5.Tag = 0 And cmdGrabar.Text = "&Grabar" Then
                    ArmarCondicion()
                End If
                TextBox3.Focus()
            Else
            End If
        End If
        If KeyAscii = 42 Then
            KeyAscii = 0
            If CheckBox2.Checked Then
                Buscar_Tabla("ORDENREPOSICION REP", "CONVERT(VARCHAR(25),FECHAREPOSICION,103)", "CAST(CODREPOSICION AS VARCHAR(5))", "NUMREPOSICION", "Buscar Reposicion", " CODPROVEEDOR = " & TextBox2.Tag & " AND TIPOPROVEEDOR = 1 AND NOT EXISTS(SELECT CODORDENCOMPRA FROM ORDENREPOSICIONDETALLE RD WHERE RD.CODREPOSICION = REP.CODREPOSICION AND CODORDENCOMPRA IS NOT NULL) AND CODEMPRESA =  ", "", "", "", "", "", "", "", "", "", "", "")
                tipoproveedor = 1
            Else
                Buscar_Tabla("ORDENREPOSICION REP INNER JOIN ORDENREPOSICIONDETALLE RD ON RD.CODREPOSICION = REP.CODREPOSICION", "CONVERT(VARCHAR(25),MAX(FECHAREPOSICION),103)", "CAST(REP.CODREPOSICION AS VARCHAR(5))", "MAX(NUMREPOSICION)", "Buscar Reposicion", " CODPROVEEDOR = " & TextBox2.Tag & " AND TIPOPROVEEDOR = 0 AND NOT EXISTS(SELECT CODORDENCOMPRA FROM ORDENREPOSICIONDETALLE RD WHERE RD.CODREPOSICION = REP.CODREPOSICION AND CODORDENCOMPRA IS NOT NULL) AND CODEMPRESA =  ", "REP.CODREPOSICION", "", "", "", "", "", "", "", "", "", "")
                tipoproveedor = 0
            End If
            If Campo_clave_tablas = 0 Then
                TextBox5.Tag = 0
                TextBox5.Text = ""
                Label7.Text = ""
            Else
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If CheckBox2.Checked Then
            TextBox5.Tag = funcion.Validar_Tabla("CODREPOSICION", "ORDENREPOSICION", "CODPROVEEDOR = " & TextBox2.Tag & " AND TIPOPROVEEDOR = 1 AND NUMREPOSICION", TextBox5.Text, EmpCodigo)
        Else
            TextBox5.Tag = funcion.Validar_Tabla("CODREPOSICION", "ORDENREPOSICION", "CODPROVEEDOR = " & TextBox2.Tag & " AND TIPOPROVEEDOR = 0 AND NUMREPOSICION", TextBox5.Text, EmpCodigo)
        End If
        If Not TextBox5.Tag = 0 Then
            If funcion.Maximo("CODORDENCOMPRA", "ORDENREPOSICIONDETALLE WHERE CODREPOSICION = " & TextBox5.Tag & " ") > 0 Then
                Mensaje("Esta reposicion ya fue ligada a una orden de compra. Verifique", WinPopup1)
                TextBox5.Text = ""
                TextBox5.Tag = 0
                TextBox5.Focus()
                Exit Sub
            End If
            CargarDetalleReposicion()
            TextBox3_Validated(Nothing, Nothing)
            TextBox18.Focus()
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        ImprimirComprobante()
        Me.ControlCargaTransferencias()
    End Sub

    Public Sub GenerarTransferenciaAut()
        Dim Ok As Integer
        Dim dtDetPedido As New DataTable
        dtReposicionSuc.Rows.Clear()
        dtDetPedido.Rows.Clear()
        dtReposicionSuc = SentTransferencias.DsReposicionSucursales(Val(TextBox5.Tag))
        dtDetPedido = SentTransferencias.DsReposicionSucDetalle(Val(TextBox5.Tag))
        If dtDetPedido.Rows.Count > 0 Then
            Ok = SentTransferencias.InsertarTransferenciaAutRep(TextBox17.Tag, TextBox5.Tag, "245", Fecha1.FechaCadena, 1, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, EmpCodigo, UsuCodigo, dtReposicionSuc, IpMaquina, 0, "TRANSFERENCIA GENERADA POR RETIRO DE EXCESO DE LA SUC", TextBox2.Tag, 0)
        Else
            MsgBox("No existen transferencias Automaticas a generar")
            codtransferenciaOrden = 1
            Exit Sub
        End If
        If Ok = 0 Then
            MsgBox("Error en generar las transferencias Automaticas")
        Else
            MsgBox("Transferencias Automaticas generadas correctamente")
            codtransferenciaOrden = Ok
        End If
    End Sub

    Private Sub MakeTableVencimiento()
        detVencimiento = New DataTable("detVencimiento")
        detVencimiento.Clear()
        Dim Linea As New DataColumn("Linea", GetType(System.Int64))
        Dim codproducto As New DataColumn("CODPRODUCTO", GetType(System.Int64))
        Dim Codigo As New DataColumn("Codigo", GetType(System.String))
        Dim Descripcion As New DataColumn("Descripcion", GetType(System.String))
        Dim sucursal As New DataColumn("SUCURSAL", GetType(System.String))
        Dim cantidad As New DataColumn("CANTIDAD", GetType(System.String))
        Dim fechaVencimiento As New DataColumn("FECHAVCTO", GetType(System.String))


        detVencimiento.Columns.Add(Linea)
        detVencimiento.Columns.Add(codproducto)
        detVencimiento.Columns.Add(Codigo)
        detVencimiento.Columns.Add(Descripcion)
        detVencimiento.Columns.Add(sucursal)
        detVencimiento.Columns.Add(cantidad)
        detVencimiento.Columns.Add(fechaVencimiento)
    End Sub
    Private Sub MakeStyleVencimiento()
        Dim myGridTableStyle As New DataGridTableStyle
        Dim TextCol As DataGridTextBoxColumn

        myGridTableStyle.MappingName = "detVencimiento"
        myGridTableStyle.AlternatingBackColor = Color.LightGray
        TextCol = New DataGridTextBoxColumn()

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Linea"
        TextCol.HeaderText = "Nº"
        TextCol.Width = 30
        myGridTableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Codigo"
        TextCol.HeaderText = "CODIGO"
        TextCol.Width = 90
        myGridTableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Descripcion"
        TextCol.HeaderText = "PRODUCTO"
        TextCol.Width = 215
        myGridTableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "SUCURSAL"
        TextCol.HeaderText = "SUCURSAL"
        TextCol.Width = 140
        TextCol.ReadOnly = False
        myGridTableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CANTIDAD"
        TextCol.HeaderText = "CANTIDAD"
        TextCol.Width = 60
        TextCol.ReadOnly = False
        myGridTableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "FECHAVCTO"
        TextCol.HeaderText = "FECHA"
        TextCol.Width = 80
        TextCol.ReadOnly = False
        myGridTableStyle.GridColumnStyles.Add(TextCol)

        myGridTableStyle.SelectionBackColor = Color.SteelBlue
        myGridTableStyle.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 7, FontStyle.Bold)
        dgVencimientos.TableStyles.Clear()
        dgVencimientos.TableStyles.Add(myGridTableStyle)
        dgVencimientos.ReadOnly = True
        myGridTableStyle.AllowSorting = False
    End Sub

    Private Sub makedatasetVencimiento()
        Dim Linea As Integer

        Linea = detVencimiento.Rows.Count + 1
        newRow1 = detVencimiento.NewRow()
        newRow1.Item("Linea") = Linea

        detVencimiento.Rows.Add(newRow1)
        detVencimiento.Rows(Linea - 1).Item("CODPRODUCTO") = codproductoVEN
        detVencimiento.Rows(Linea - 1).Item("SUCURSAL") = sucursalVEN
        detVencimiento.Rows(Linea - 1).Item("CANTIDAD") = cantidadVEN
        detVencimiento.Rows(Linea - 1).Item("FECHAVCTO") = vencimientoVEN
        detVencimiento.Rows(Linea - 1).Item("Codigo") = TextBox9.Text
        detVencimiento.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text
    End Sub

End Class
End Namespace
