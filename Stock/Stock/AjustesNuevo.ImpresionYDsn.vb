Imports System.Data.SqlClient
Imports SentAjustes

Namespace Stock
Partial Public Class AjustesNuevo
    Inherits System.Windows.Forms.Form
#Region "Reporte"
    Private Sub ImprimirComprobante()
        'para imprimir el comprobante
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea imprimir este Comprobante"
        msg.ShowDialog()
        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora", WinPopup1)
                msg.Dispose()
                Exit Sub
            End If
            PrintReport(nomImpresora)
        End If
        msg.Dispose()
    End Sub

    Private Sub PrintReport(ByVal printerName As String)
        'Para imprimir el comprobante
        reporte = New impAjuste
        reporte.SetDataSource(impcomprobante)

        reporte.PrintOptions.PrinterName = printerName
        reporte.PrintToPrinter(1, False, 0, 0)
        reporte.Close()
        reporte.Dispose()
    End Sub

    Public Function impcomprobante() As DataSet
        Return informe.ImpAjuste(Val(TextBox1.Text), TARJETAS, ESN, SIMCARD, CARGAEXPRES)
    End Function
#End Region
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        Dim cantExist As Decimal

        If Me.cmdGrabar.Enabled = True Or marca Then
            If TxtMoneda3.Text = "" Or TxtMoneda4.Text = "" Then Exit Sub
            If RadioButton2.Checked Then
                Try
                    dr = Producto_Sucursal(Val(TextBox9.Tag), TextBox2.Tag)
                    Dim cantAjuste As Decimal = CDec(TxtMoneda3.Text)
                    If Not dr.HasRows Then
                        Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                        If Not UsuNivel = 1 Then
                            If (Not UsuCodigo = 30) And (Not UsuCodigo = 185) Then
                                TxtMoneda3.Text = ""
                                TxtMoneda3.Focus()
                                Exit Sub
                            End If
                        End If
                    Else

                        Do While dr.Read

                            cantExist = dr.Item("cantidad")

                            If cantExist = 0 Then
                                Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                                If Not UsuNivel = 1 Then
                                    If (Not UsuCodigo = 30) And (Not UsuCodigo = 185) Then
                                        TxtMoneda3.Text = ""
                                        TxtMoneda3.Focus()
                                        Exit Sub
                                    End If
                                End If
                            ElseIf cantAjuste > cantExist Then
                                Mensaje("Este producto no tiene suficiente existencia en esta Sucursal", WinPopup1)
                                If Not UsuNivel = 1 Then
                                    If (Not UsuCodigo = 30) And (Not UsuCodigo = 185) Then
                                        TxtMoneda3.Text = ""
                                        TxtMoneda3.Focus()
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Loop

                    End If
                Catch ex As Exception
                    MsgBox(ex.ToString)
                Finally
                    dr.Close()
                End Try
            End If
            TxtMoneda6.TextoSQL(CDec(TxtMoneda3.Text) * CDec(TxtMoneda4.Text))
        End If
    End Sub
#Region "Seteo de Datagrid"
    Private Sub Ajustes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
            MakeStyleDSN()
            MakeStyleSimcard()
            MakeStyleTarjeta()
        Catch ex As Exception
        End Try
        Me.Refresh()

    End Sub
#End Region
#Region "DSN"

    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If TextBox21.Text.Trim.Length = 0 Then
                Button4.Focus()
            Else
                pbAgregarDsn.Focus()
            End If

        End If
        If KeyAscii = 42 And RadioButton2.Checked = True Then
            Buscar_Tabla("EQUIPOSSTOCK E LEFT OUTER JOIN COMPRAS C ON E.CODCOMPRA = C.CODCOMPRA", "ISNULL(CONVERT(VARCHAR(10),C.FECHACOMPRA,103),'')", "E.CODEQUIPO", "ESN", "Buscar ESN", "E.CODSUCURSAL = " & TextBox2.Tag & " AND E.ESTADO = 0 AND E.CODPRODUCTO = " & TextBox9.Tag & " ---- ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox21.Tag = Val(Campo_clave_tablas)
                TextBox21.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii <> 0 Then
        Else
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        If Not RadioButton1.Checked Then
            If TextBox21.Text.Trim.Length > 0 Then
                If funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & TextBox21.Text.Trim.Replace("'", "''") & "' AND ESTADO = 0 AND  CODPRODUCTO = " & TextBox9.Tag & " ----- ", "", "") > 0 Then
                    TextBox21.Tag = funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & TextBox21.Text.Trim.Replace("'", "''") & "' AND ESTADO = 0 AND CODSUCURSAL = " & TextBox2.Tag & " AND  CODPRODUCTO = " & TextBox9.Tag & " ----", "", EmpCodigo)
                    If TextBox21.Tag = 0 Then
                        Mensaje("El  ESN " & TextBox21.Text.Trim & "  no pertenece a la Sucursal " & Label1.Text, WinPopup1)
                        TextBox21.Focus()

                    Else
                        CargarDsn()
                    End If
                Else
                    Mensaje("El  ESN " & TextBox21.Text.Trim & " no existe o no se encuentra en la Sucursal " & Label1.Text, WinPopup1)
                    TextBox21.Focus()
                End If
            End If
        Else
            If TextBox21.Text.Trim.Length >= 10 And TextBox21.Text.Trim.Length <= 20 Then
                If funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN", TextBox21.Text.Trim.Replace("'", "''") & "'AND  CODPRODUCTO = " & TextBox9.Tag & "  AND ESTADO = 0 ----", EmpCodigo) > 0 Then
                    Mensaje("Número de ESN ya se encuentra cargado en el Stock de Equipos...", WinPopup1)
                    TextBox21.Focus()
                Else
                    CargarDsn()
                End If
            Else
                Mensaje("La serie debe tener entre 10 y 20 digitos", WinPopup1)
                TextBox21.Focus()
            End If
        End If


    End Sub

    Private Sub CargarDsn()
        Dim xX As Integer
        Dim CurCell As DataGridCell

        If TextBox21.Text.Trim.Length = 0 Then
            TextBox21.Focus()
            Exit Sub
        End If
        If TextBox21.Text.Trim.Length > 0 And TextBox21.Text.Trim.Length < 10 Then
            Mensaje("El ESN debe tener al menos 10 digitos...", Nothing)
            TextBox21.Focus()
            Exit Sub
        End If

        detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""
        If detDsn.DefaultView.Count = CantidadAux And EstadoDetalle6 = 0 And Not marca Then
            Mensaje("La cantidad de ESN cargada no puede superar a la Cantidad de Ajuste...", WinPopup1)
            detDsn.DefaultView.RowFilter = ""
            TextBox21.Text = ""
            TextBox21.Focus()
            Exit Sub
        End If

        detDsn.DefaultView.RowFilter = ""
        If RadioButton2.Checked Then
            For xX = 0 To detDsn.Rows.Count - 1
                If TextBox21.Tag = detDsn.Rows(xX).Item("CodDsn") Then
                    Mensaje("ESN ya fue cargado en el detalle...", WinPopup1)
                    TextBox21.Focus()
                    Exit Sub
                End If
            Next
        Else
            For xX = 0 To detDsn.Rows.Count - 1
                If TextBox21.Text = detDsn.Rows(xX).Item("ESN") Then
                    Mensaje("ESN ya fue cargado en el detalle...", WinPopup1)

                    TextBox21.Focus()
                    Exit Sub
                End If
            Next
        End If

        MakeDataseDsn()
        MakeStyleDSN()
        dgDsn.DataSource = detDsn
        xX = detDsn.Rows.Count - 1
        CurCell = New DataGridCell(xX, 0)
        dgDsn.CurrentCell = CurCell
        TextBox21.Text = ""
        TextBox21.Focus()
    End Sub

    Private Sub MakeDataseDsn()
        Dim dRow As System.Data.DataRow
        Dim xLinea As Integer

        If detDsn.Rows.Count = 0 Then MakeTableDsn()

        If EstadoDetalle6 = 2 Then
            detDsn.Rows(Linea_6 - 1).Item("CodProducto") = Panel8.Tag
            detDsn.Rows(Linea_6 - 1).Item("CodDsn") = TextBox21.Tag
            detDsn.Rows(Linea_6 - 1).Item("Descripcion") = TextBox10.Text
            detDsn.Rows(Linea_6 - 1).Item("ESN") = TextBox21.Text
            detDsn.Rows(Linea_6 - 1).Item("Cantidad") = 1
            Linea_6 = 0
            EstadoDetalle6 = 0

        Else
            xLinea = detDsn.Rows.Count + 1
            dRow = detDsn.NewRow()
            dRow("Lin") = xLinea
            detDsn.Rows.Add(dRow)
            detDsn.Rows(xLinea - 1).Item("CodProducto") = TextBox9.Tag
            detDsn.Rows(xLinea - 1).Item("CodDsn") = TextBox21.Tag
            detDsn.Rows(xLinea - 1).Item("Descripcion") = TextBox10.Text
            detDsn.Rows(xLinea - 1).Item("ESN") = TextBox21.Text
            detDsn.Rows(xLinea - 1).Item("Cantidad") = 1
        End If
    End Sub

    Private Function MakeTableDsn()

        detDsn = New DataTable("detEsn")

        Dim col0 As New DataColumn("Lin", GetType(Long))
        Dim col_detDsn As New DataColumn("CodDsn", GetType(String))
        Dim col_detProducto As New DataColumn("CodProducto", GetType(String))
        Dim col3 As New DataColumn("Descripcion", GetType(String))
        Dim col4 As New DataColumn("ESN", GetType(String))
        Dim col5 As New DataColumn("Cantidad", GetType(String))

        detDsn.Columns.Add(col0)
        detDsn.Columns.Add(col_detProducto)
        detDsn.Columns.Add(col_detDsn)
        detDsn.Columns.Add(col3)
        detDsn.Columns.Add(col4)
        detDsn.Columns.Add(col5)
    End Function

    Private Function MakeStyleDSN()
        'Se crea un objeto DataGridTableStyle
        ' para crear los estilos para el objeto DataGrid.
        Dim ts1 As New DataGridTableStyle
        ' Se configura el MappingName, el cual debe coincidir con el nombre del DataTable
        ' el cual es expuesto por la propiedad DataSource.
        ts1.MappingName = "detEsn"

        ' Se establecen otras propiedades.
        ts1.AlternatingBackColor = Color.LightGray
        ' Se deshabilita el ordenamiento para el Grid
        ts1.AllowSorting = False
        ' Crea los estilos de las columnas
        Dim cs1 As New DataGridTextBoxColumn

        cs1.MappingName = "Lin"
        cs1.HeaderText = "Línea"
        cs1.Width = 50
        ' Se agrega el objeto DataGridColumnStyle al objeto DataGridTableStyle
        ' via la propiedad GridsColumnsStyles collection.
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn

        cs1.MappingName = "CodProducto"
        cs1.HeaderText = "CodProducto"
        cs1.Width = 0
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn

        cs1.MappingName = "Descripcion"
        cs1.HeaderText = "Descripcion"
        cs1.Width = 0
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "ESN"
        cs1.HeaderText = "ESN"
        cs1.Width = Me.Width - 520
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "Cantidad"
        cs1.HeaderText = "Cantidad"
        cs1.Width = 55
        ts1.GridColumnStyles.Add(cs1)
        ' Agregado de color de selección
        ts1.SelectionBackColor = Color.PaleGreen
        ' Se establece el control DataGrid a estado de solo lectura.
        dgDsn.ReadOnly = True
        ' Se liberan recursos del DataGrid
        dgDsn.TableStyles.Clear()
        ' Se agrega el objeto DataGridTableStyle al objeto DataGridTableStyleCollection.
        dgDsn.TableStyles.Add(ts1)

    End Function

    Private Sub pbAgregarDsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAgregarDsn.Click
        CargarDsn()
    End Sub

    Private Sub pbEliminarDsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarDsn.Click
        EliminarESN()
    End Sub

    Private Sub EliminarESN()
        Dim x As Integer


        If detDsn.Rows.Count = 0 Then
            TextBox21.Focus()
            Exit Sub
        End If

        If Linea_6 = 0 Then Exit Sub
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea eliminar el Detalle " & detDsn.Rows(Linea_6 - 1).Item("ESN") & " "
        msg.ShowDialog()
        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then

            Dim myDataSet As New DataSet
            Dim Linea As Integer
            Linea = Linea_6 - 1
            detDsn.Rows(Linea).Delete()
            EstadoDetalle6 = 0
            Linea_6 = 0
            For x = 0 To detDsn.Rows.Count - 1
                If detDsn.Rows(x).RowState <> DataRowState.Deleted Then
                    detDsn.Rows(x).Item("Lin") = x + 1
                End If
            Next
            If detDsn.Rows.Count = 0 Then
                dgDsn.TableStyles.Clear()
                dgDsn.DataSource = Nothing
            End If
            MakeStyleDSN()
            TextBox21.Text = ""
            TextBox21.Focus()
        Else
            EstadoDetalle6 = 2
        End If
        msg.Dispose()
    End Sub

    Private Sub DeshabilitarPaneles()
        TextBox2.Enabled = False
        TextBox3.Enabled = False
        Textbox4.Enabled = False
        Fecha1.Enabled = False
        TextBox7.Enabled = False
        TextBox9.Enabled = False
        TextBox10.Enabled = False
        TxtMoneda3.Enabled = False
        TxtMoneda4.Enabled = False
        TxtMoneda6.Enabled = False
        dgDetalle.Enabled = False
        Panel2.Enabled = False
    End Sub

    Private Sub HabilitarPaneles()
        TextBox3.Enabled = True
        Textbox4.Enabled = True
        TextBox6.Enabled = True
        Fecha1.Enabled = True
        TextBox2.Enabled = True
        TextBox7.Enabled = True
        TextBox9.Enabled = True
        TextBox10.Enabled = True
        TxtMoneda3.Enabled = True
        TxtMoneda4.Enabled = True
        TxtMoneda6.Enabled = True
        dgDetalle.Enabled = True
        Panel2.Enabled = True

        cmdMostrarTPY.Enabled = True
        CmdMostrarESN.Enabled = True
        cmdMostrarSimcard.Enabled = True
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        HabilitarPaneles()
        Panel8.Visible = False

        TextBox9.Focus()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        HabilitarPaneles()

        Panel8.Visible = False

        TextBox9.Focus()
    End Sub

    Private Sub dgDsn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDsn.MouseUp
        Try
            Dim dataGridView1 As DataGrid = DirectCast(sender, DataGrid)
            Dim hti As System.Windows.Forms.DataGrid.HitTestInfo = dataGridView1.HitTest(e.X, e.Y)
            Linea_6 = dgDsn.Item(hti.Row, 0)
            dgDsn.Select(hti.Row)
            CargarLineaDsn()

        Catch
        Finally
        End Try
    End Sub

    Private Sub CargarLineaDsn()
        Panel8.Tag = detDsn.Rows(Linea_6 - 1).Item("CodProducto")
        TextBox21.Tag = detDsn.Rows(Linea_6 - 1).Item("CodDsn")
        TextBox21.Text = detDsn.Rows(Linea_6 - 1).Item("ESN")
        TextBox21.Focus()

        EstadoDetalle6 = 2
    End Sub
#End Region
#Region "SIMCARD"

    Private Sub Button6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.Click
        HabilitarPaneles()
        Panel9.Visible = False

        TextBox9.Focus()
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        HabilitarPaneles()
        Panel9.Visible = False
        Panel9.BringToFront()
        TextBox9.Focus()
    End Sub

    Private Sub pbEliminarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarSimcard.Click
        EliminarSimCard()
    End Sub

    Private Sub EliminarSimCard()
        Dim x As Integer


        If detSimcard.Rows.Count = 0 Then
            TextBox19.Focus()
            Exit Sub
        End If

        If Linea_7 = 0 Then Exit Sub
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea eliminar el Detalle " & detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD") & " "
        msg.ShowDialog()
        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then

            Dim myDataSet As New DataSet
            Dim Linea As Integer
            Linea = Linea_7 - 1
            detSimcard.Rows(Linea).Delete()
            EstadoDetalle7 = 1
            Linea_7 = 0
            For x = 0 To detSimcard.Rows.Count - 1
                If detSimcard.Rows(x).RowState <> DataRowState.Deleted Then
                    detSimcard.Rows(x).Item("Lin") = x + 1
                End If
            Next
            If detSimcard.Rows.Count = 0 Then
                dgSimcard.TableStyles.Clear()
                dgSimcard.DataSource = Nothing
            End If
            MakeStyleSimcard()
            TextBox19.Text = ""
            TextBox19.Focus()
        Else
            EstadoDetalle7 = 2
        End If
        msg.Dispose()
    End Sub

    Private Function MakeTableSimcard()
        detSimcard = New DataTable("SimCard")

        Dim col0 As New DataColumn("Lin", GetType(Long))
        Dim col_detSimcard As New DataColumn("CodSimcard", GetType(String))
        Dim col_detProducto As New DataColumn("CodProducto", GetType(String))
        Dim col3 As New DataColumn("Descripcion", GetType(String))
        Dim col4 As New DataColumn("NUMSIMCARD", GetType(String))
        Dim col5 As New DataColumn("Cantidad", GetType(String))
        Dim col7 As New DataColumn("NumTelefono", GetType(String))

        detSimcard.Columns.Add(col0)
        detSimcard.Columns.Add(col_detSimcard)
        detSimcard.Columns.Add(col_detProducto)
        detSimcard.Columns.Add(col3)
        detSimcard.Columns.Add(col4)
        detSimcard.Columns.Add(col5)
        detSimcard.Columns.Add(col7)

    End Function

    Private Function MakeTableTarjeta()
        detTarjetas = New DataTable("Tarjetas")

        Dim col0 As New DataColumn("Lin", GetType(Long))
        Dim col_detProducto As New DataColumn("CodProducto", GetType(String))
        Dim col3 As New DataColumn("NumTpy", GetType(String))
        Dim col4 As New DataColumn("Cantidad", GetType(String))
        Dim col5 As New DataColumn("CantidadTotal", GetType(String))
        Dim col6 As New DataColumn("DesdeCodigo", GetType(String))

        Dim col7 As New DataColumn("HastaCodigo", GetType(String))
        Dim col8 As New DataColumn("CuatroPrimero", GetType(String))
        Dim col9 As New DataColumn("CuatroUltimo", GetType(String))
        Dim col10 As New DataColumn("Anteriores", GetType(String))
        Dim col11 As New DataColumn("Despues", GetType(String))

        detTarjetas.Columns.Add(col0)
        detTarjetas.Columns.Add(col_detProducto)
        detTarjetas.Columns.Add(col3)
        detTarjetas.Columns.Add(col4)
        detTarjetas.Columns.Add(col5)
        detTarjetas.Columns.Add(col6)
        detTarjetas.Columns.Add(col7)
        detTarjetas.Columns.Add(col8)
        detTarjetas.Columns.Add(col9)
        detTarjetas.Columns.Add(col10)
        detTarjetas.Columns.Add(col11)
    End Function

    Private Function MakeStyleSimcard()
        'Se crea un objeto DataGridTableStyle
        ' para crear los estilos para el objeto DataGrid.
        Dim ts1 As New DataGridTableStyle
        ' Se configura el MappingName, el cual debe coincidir con el nombre del DataTable
        ' el cual es expuesto por la propiedad DataSource.
        ts1.MappingName = "SimCard"

        ' Se establecen otras propiedades.
        ts1.AlternatingBackColor = Color.LightGray
        ' Se deshabilita el ordenamiento para el Grid
        ts1.AllowSorting = False
        ' Crea los estilos de las columnas
        Dim cs1 As New DataGridTextBoxColumn

        cs1.MappingName = "Lin"
        cs1.HeaderText = "Línea"
        cs1.Width = 50
        ' Se agrega el objeto DataGridColumnStyle al objeto DataGridTableStyle
        ' via la propiedad GridsColumnsStyles collection.
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn

        cs1.MappingName = "CodProducto"
        cs1.HeaderText = "CodProducto"
        cs1.Width = 0
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn

        cs1.MappingName = "Descripcion"
        cs1.HeaderText = "Descripcion"
        cs1.Width = 0
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "NUMSIMCARD"
        cs1.HeaderText = "Número"
        cs1.Width = Me.Width - 520
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "Cantidad"
        cs1.HeaderText = "Cantidad"
        cs1.Width = 55
        ts1.GridColumnStyles.Add(cs1)
        ' Agregado de color de selección
        ts1.SelectionBackColor = Color.PaleGreen
        ' Se establece el control DataGrid a estado de solo lectura.
        dgSimcard.ReadOnly = True
        ' Se liberan recursos del DataGrid
        dgSimcard.TableStyles.Clear()
        ' Se agrega el objeto DataGridTableStyle al objeto DataGridTableStyleCollection.
        dgSimcard.TableStyles.Add(ts1)

    End Function

#End Region
End Class
End Namespace
