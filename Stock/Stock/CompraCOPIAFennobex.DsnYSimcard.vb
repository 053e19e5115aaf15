Imports System.Data.SqlClient
Namespace Stock
Partial Public Class CompraCOPIAFennobex
    Inherits System.Windows.Forms.Form

    Private Function MakeStyleDSN()

        Dim myGridTableStyle As New DataGridTableStyle()

        myGridTableStyle.MappingName = "detEsn"
        myGridTableStyle.AlternatingBackColor = Color.LightGray
        myGridTableStyle.AllowSorting = False

        Dim ColDesh As New DataGridTextBoxColumn
        ColDesh.MappingName = "Lin"
        ColDesh.HeaderText = "Línea"
        ColDesh.Width = 50
        myGridTableStyle.GridColumnStyles.Add(ColDesh)

        ColDesh = New DataGridTextBoxColumn
        ColDesh.MappingName = "CodProducto"
        ColDesh.HeaderText = "CodProducto"
        ColDesh.Width = 0
        myGridTableStyle.GridColumnStyles.Add(ColDesh)

        ColDesh = New DataGridTextBoxColumn
        ColDesh.MappingName = "Descripcion"
        ColDesh.HeaderText = "Descripcion"
        ColDesh.Width = 0
        myGridTableStyle.GridColumnStyles.Add(ColDesh)

        ColDesh = New DataGridTextBoxColumn
        ColDesh.MappingName = "ESN"
        ColDesh.HeaderText = "ESN"
        ColDesh.Width = Me.Width - 525
        myGridTableStyle.GridColumnStyles.Add(ColDesh)

        ColDesh = New DataGridTextBoxColumn
        ColDesh.MappingName = "Cantidad"
        ColDesh.HeaderText = "Cantidad"
        ColDesh.Width = 62
        myGridTableStyle.GridColumnStyles.Add(ColDesh)

        myGridTableStyle.SelectionBackColor = Color.PaleGreen
        dgDsn.ReadOnly = True
        dgDsn.TableStyles.Clear()
        dgDsn.TableStyles.Add(myGridTableStyle)

    End Function


    Private Function MakeStyleSimcard()

        Dim myGridTableStyle As New DataGridTableStyle()

        myGridTableStyle.MappingName = "SimCard"
        myGridTableStyle.AlternatingBackColor = Color.LightGray
        myGridTableStyle.AllowSorting = False

        Dim ColDesh As New DataGridTextBoxColumn
        ColDesh.MappingName = "Lin"
        ColDesh.HeaderText = "Línea"
        ColDesh.Width = 50
        myGridTableStyle.GridColumnStyles.Add(ColDesh)

        ColDesh = New DataGridTextBoxColumn
        ColDesh.MappingName = "CodProducto"
        ColDesh.HeaderText = "CodProducto"
        ColDesh.Width = 0
        myGridTableStyle.GridColumnStyles.Add(ColDesh)

        ColDesh = New DataGridTextBoxColumn
        ColDesh.MappingName = "Descripcion"
        ColDesh.HeaderText = "Descripcion"
        ColDesh.Width = 0
        myGridTableStyle.GridColumnStyles.Add(ColDesh)

        ColDesh = New DataGridTextBoxColumn
        ColDesh.MappingName = "NUMSIMCARD"
        ColDesh.HeaderText = "Número"
        ColDesh.Width = Me.Width - 530
        myGridTableStyle.GridColumnStyles.Add(ColDesh)

        ColDesh = New DataGridTextBoxColumn
        ColDesh.MappingName = "Cantidad"
        ColDesh.HeaderText = "Cantidad"
        ColDesh.Width = 50
        myGridTableStyle.GridColumnStyles.Add(ColDesh)

        myGridTableStyle.SelectionBackColor = Color.PaleGreen
        dgSimcard.ReadOnly = True
        dgSimcard.TableStyles.Clear()
        dgSimcard.TableStyles.Add(myGridTableStyle)

    End Function

    Private Function MakeStyleRangosGenerados()

        Dim myGridTableStyle As New DataGridTableStyle()

        myGridTableStyle.MappingName = "Rangos"
        myGridTableStyle.AlternatingBackColor = Color.LightGray
        myGridTableStyle.AllowSorting = False

        Dim ColDesh As New DataGridTextBoxColumn
        ColDesh = New DataGridTextBoxColumn
        ColDesh.MappingName = "NumCompra"
        ColDesh.HeaderText = "Compra Nro."
        ColDesh.Width = 80
        myGridTableStyle.GridColumnStyles.Add(ColDesh)

        ColDesh = New DataGridTextBoxColumn
        ColDesh.MappingName = "CodigoBarra"
        ColDesh.HeaderText = "Cod. Producto"
        ColDesh.Width = 90
        myGridTableStyle.GridColumnStyles.Add(ColDesh)

        ColDesh = New DataGridTextBoxColumn
        ColDesh.MappingName = "Rango1"
        ColDesh.HeaderText = "Desde"
        ColDesh.Width = 120
        myGridTableStyle.GridColumnStyles.Add(ColDesh)

        ColDesh = New DataGridTextBoxColumn
        ColDesh.MappingName = "Rango2"
        ColDesh.HeaderText = "Hasta"
        ColDesh.Width = 120
        myGridTableStyle.GridColumnStyles.Add(ColDesh)

        ColDesh = New DataGridTextBoxColumn
        ColDesh.MappingName = "Cantidad"
        ColDesh.HeaderText = "Cantidad"
        ColDesh.Width = 85
        myGridTableStyle.GridColumnStyles.Add(ColDesh)

        myGridTableStyle.SelectionBackColor = Color.PaleGreen
        dgRangosGenerados.ReadOnly = True
        dgRangosGenerados.TableStyles.Clear()
        dgRangosGenerados.TableStyles.Add(myGridTableStyle)

    End Function

    Private Function MakeTableTarjeta()

        detTarjeta = New DataTable("Tarjeta")

        Dim Dc As DataColumn = New DataColumn("Lin", GetType(Int64))
        Dim Dc1 As DataColumn = New DataColumn("CodProducto", GetType(String))
        Dim Dc2 As DataColumn = New DataColumn("NumTpy", GetType(String))
        Dim Dc3 As DataColumn = New DataColumn("Cantidad", GetType(String))
        Dim Dc4 As DataColumn = New DataColumn("CantidadTotal", GetType(String))
        Dim Dc5 As DataColumn = New DataColumn("DesdeCodigo", GetType(String))
        Dim Dc6 As DataColumn = New DataColumn("HastaCodigo", GetType(String))
        Dim Dc7 As DataColumn = New DataColumn("CuatroPrimero", GetType(String))
        Dim Dc8 As DataColumn = New DataColumn("CuatroUltimo", GetType(String))
        Dim Dc9 As DataColumn = New DataColumn("Anteriores", GetType(String))
        Dim Dc10 As DataColumn = New DataColumn("Despues", GetType(String))

        detTarjeta.Columns.Add(Dc)
        detTarjeta.Columns.Add(Dc1)
        detTarjeta.Columns.Add(Dc2)
        detTarjeta.Columns.Add(Dc3)
        detTarjeta.Columns.Add(Dc4)
        detTarjeta.Columns.Add(Dc5)
        detTarjeta.Columns.Add(Dc6)
        detTarjeta.Columns.Add(Dc7)
        detTarjeta.Columns.Add(Dc8)
        detTarjeta.Columns.Add(Dc9)
        detTarjeta.Columns.Add(Dc10)

    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        HabilitarPaneles()
        Panel6.Visible = False
        TextBox9.Focus()
    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        HabilitarPaneles()
        Panel6.Visible = False
        TextBox9.Focus()
        CapturarRangos()
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox20.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Button1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox20.Focus()
            Case Keys.Down
                TextBox20.Focus()
        End Select

    End Sub

    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        HabilitarPaneles()
        Panel7.Visible = False
        TextBox9.Focus()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        HabilitarPaneles()
        Panel8.Visible = False
        TextBox9.Focus()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        HabilitarPaneles()
        Panel7.Visible = False
        TextBox9.Focus()
    End Sub
    Private Sub CargarDsn()

        If TextBox21.Text.Trim.Length = 0 Then
            TextBox21.Focus()
            Exit Sub
        End If

        If TextBox21.Text.Trim.Length < 10 Then
            Mensaje("El ESN debe tener al menos 10 digitos...", WinPopup1)
            TextBox21.Focus()
            Exit Sub
        End If

        detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""
        If detDsn.DefaultView.Count = CantidadAux And EstadoDetalle6 = 1 Then
            Mensaje("La cantidad de ESN cargada no puede superar a la Cantidad de la Compra...", WinPopup1)
            TextBox21.Text = ""
            TextBox21.Focus()
            detDsn.DefaultView.RowFilter = ""
            Exit Sub
        End If
        detDsn.DefaultView.RowFilter = ""

        Dim i As Integer

        For i = 0 To detDsn.Rows.Count - 1
            If TextBox21.Text = detDsn.Rows(i).Item("ESN") Then
                Mensajes("ESN ya fue cargado en el detalle...")
                TextBox21.Focus()
                Exit Sub
            End If
        Next

        MakeDataseDsn()
        MakeStyleDSN()

        dgDsn.DataSource = detDsn

        Dim coord As DataGridCell
        Dim cant As Integer
        cant = detDsn.Rows.Count - 1
        coord = New DataGridCell(cant, 0)
        dgDsn.CurrentCell = coord

        TextBox21.Text = ""
        TextBox21.Focus()

    End Sub

    Private Sub CargarSimCard()

        If TextBox22.Text.Trim.Length = 0 Then
            TextBox22.Focus()
            Exit Sub
        End If

        If TextBox22.Text.Trim.Length < 10 Then
            Mensaje("El Número de Simcard no es válido...", WinPopup1)
            TextBox22.Focus()
            Exit Sub
        End If

        detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""
        If detSimcard.DefaultView.Count = CantidadAux And EstadoDetalle7 = 1 Then
            Mensaje("La cantidad de SimCard cargada no puede superar a la Cantidad de la Compra...", WinPopup1)
            TextBox22.Text = ""
            TextBox22.Focus()
            detSimcard.DefaultView.RowFilter = ""
            dgSimcard.DataSource = detSimcard
            Exit Sub
        End If
        detSimcard.DefaultView.RowFilter = ""

        Dim i As Integer

        For i = 0 To detSimcard.Rows.Count - 1
            If TextBox22.Text = detSimcard.Rows(i).Item("NUMSIMCARD") Then
                Mensaje("SIMCARD ya fue cargado en el detalle...", WinPopup1)
                TextBox22.Focus()
                Exit Sub
            End If
        Next

        detSimcard.DefaultView.RowFilter = ""

        MakeDataseSimCard()
        MakeStyleSimcard()

        dgSimcard.DataSource = detSimcard

        Dim coord As DataGridCell
        Dim cant As Integer
        cant = detSimcard.Rows.Count - 1
        coord = New DataGridCell(cant, 0)
        dgSimcard.CurrentCell = coord

        TextBox22.Text = ""
        TextBox22.Focus()

    End Sub

    Private Sub MakeDataseDsn()

        If detDsn.Rows.Count = 0 Then
            MakeTableDsn()
        End If

        If EstadoDetalle6 = 2 Then

            detDsn.Rows(Linea_6 - 1).Item("CodProducto") = TextBox21.Tag
            detDsn.Rows(Linea_6 - 1).Item("Descripcion") = TextBox10.Text
            detDsn.Rows(Linea_6 - 1).Item("ESN") = TextBox21.Text
            detDsn.Rows(Linea_6 - 1).Item("Cantidad") = 1
            Linea_6 = 0
            EstadoDetalle6 = 1
        Else
            Dim Fila As DataRow
            Dim valor As Integer

            valor = detDsn.Rows.Count + 1

            Fila = detDsn.NewRow
            Fila("Lin") = valor
            detDsn.Rows.Add(Fila)

            detDsn.Rows(valor - 1).Item("CodProducto") = TextBox9.Tag
            detDsn.Rows(valor - 1).Item("Descripcion") = TextBox10.Text
            detDsn.Rows(valor - 1).Item("ESN") = TextBox21.Text
            detDsn.Rows(valor - 1).Item("Cantidad") = 1

        End If

    End Sub

    Private Sub MakeDataseSimCard()

        If detSimcard.Rows.Count = 0 Then
            MakeTableSimcard()
        End If

        If EstadoDetalle7 = 2 Then

            detSimcard.Rows(Linea_7 - 1).Item("CodProducto") = TextBox22.Tag
            detSimcard.Rows(Linea_7 - 1).Item("Descripcion") = TextBox10.Text
            detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD") = TextBox22.Text
            detSimcard.Rows(Linea_7 - 1).Item("Cantidad") = 1
            Linea_7 = 0
            EstadoDetalle7 = 1
        Else
            Dim Fila As DataRow
            Dim valor As Integer

            valor = detSimcard.Rows.Count + 1

            Fila = detSimcard.NewRow
            Fila("Lin") = valor
            detSimcard.Rows.Add(Fila)

            detSimcard.Rows(valor - 1).Item("CodProducto") = TextBox9.Tag
            detSimcard.Rows(valor - 1).Item("Descripcion") = TextBox10.Text
            detSimcard.Rows(valor - 1).Item("NUMSIMCARD") = TextBox22.Text
            detSimcard.Rows(valor - 1).Item("Cantidad") = 1

        End If

    End Sub

    Private Sub dgDsn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDsn.MouseUp
        Try
            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo = myGrid.HitTest(e.X, e.Y)
            Linea_6 = dgDsn.Item(myHitTest.Row, 0)
            dgDsn.Select(myHitTest.Row)
            CargarLineaDsn()
        Catch
        Finally

        End Try

    End Sub

    Private Sub dgSimcard_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgSimcard.MouseUp
        Try
            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo = myGrid.HitTest(e.X, e.Y)
            Linea_7 = dgSimcard.Item(myHitTest.Row, 0)
            dgSimcard.Select(myHitTest.Row)
            CargarLineaSimcard()
        Catch
        Finally

        End Try

    End Sub

    Private Sub _MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgTarjeta.MouseUp
        Try
            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo = myGrid.HitTest(e.X, e.Y)
            Linea_8 = dgTarjeta.Item(myHitTest.Row, 0)
            dgTarjeta.Select(myHitTest.Row)
            CargarLineaTarjeta()
        Catch
        Finally

        End Try

    End Sub

    Private Sub CargarLineaDsn()
        TextBox21.Tag = detDsn.Rows(Linea_6 - 1).Item("CodProducto")
        TextBox21.Text = detDsn.Rows(Linea_6 - 1).Item("ESN")
        TextBox21.Focus()
        EstadoDetalle6 = 2
    End Sub

    Private Sub CargarLineaSimcard()
        TextBox22.Tag = detSimcard.Rows(Linea_7 - 1).Item("CodProducto")
        TextBox22.Text = detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD")
        TextBox22.Focus()
        EstadoDetalle7 = 2
    End Sub

    Private Sub CargarLineaTarjeta()
        TextBox5.Tag = detTarjeta.Rows(Linea_8 - 1).Item("CodProducto")
        TextBox5.Text = detTarjeta.Rows(Linea_8 - 1).Item("DesdeCodigo")
        TextBox20.Text = detTarjeta.Rows(Linea_8 - 1).Item("HastaCodigo")
        TextBox5.Focus()
        EstadoDetalle8 = 2
    End Sub

    Private Sub pbAgregarDsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAgregarDsn.Click
        CargarDsn()
    End Sub

    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If TextBox21.Text.Trim.Length = 0 Then
                Button4.Focus()
            Else
                pbAgregarDsn.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If TextBox22.Text.Trim.Length = 0 Then
                Button6.Focus()
            Else
                pbAgregarSimcard.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated

        'VALIDA QUE EL ESN INGRESADO NO EXISTA EN EL INVENTARIO
        Dim Encontrados As Long
        If TextBox21.Text.Trim.Length = 15 Then

            Encontrados = funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN", TextBox21.Text.Trim.Replace("'", "''") + "'" & _
            "AND  CODPRODUCTO = " & TextBox9.Tag & "  AND ESTADO = 0 ----", EmpCodigo)
            If Encontrados > 0 Then
                Mensajes("Número de ESN ya se encuentra cargado en el Stock de Equipos...")
                TextBox21.Focus()
            Else
                CargarDsn()
            End If

        ElseIf TextBox21.Text.Trim.Length > 0 Then

            Mensaje("La serie debe tener más de 15 digitos")
            TextBox21.Focus()

        End If

    End Sub

    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated

        Dim Encontrados As Long
        If TextBox22.Text.Trim.Length > 0 Then
            Encontrados = funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD", TextBox22.Text.Trim.Replace("'", "''") + "' AND CODPRODUCTO = " & _
            TextBox9.Tag & "  AND ESTADO = 0 ----", EmpCodigo)
            If Encontrados > 0 Then
                Mensajes("Número de Simcard ya se encuentra cargado en el Stock de Simcard's...")
                TextBox22.Focus()
            Else
                CargarSimCard()
            End If
        End If

    End Sub

    Private Sub EliminarESN()

        If detDsn.Rows.Count = 0 Then
            TextBox21.Focus()
            Exit Sub
        End If

        If Linea_6 = 0 Then
            Exit Sub
        Else

            Dim m As New frmMensaje
            m.lblMensaje.Text = "Desea eliminar el Detalle " & detDsn.Rows(Linea_6 - 1).Item("ESN") & " "
            m.ShowDialog()

            If m.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim j As Integer
                Dim link As New DataSet
                Dim i As Integer
                i = Linea_6 - 1
                detDsn.Rows(i).Delete()
                EstadoDetalle6 = 1
                Linea_6 = 0

                For j = 0 To detDsn.Rows.Count - 1
                    If detDsn.Rows(j).RowState <> DataRowState.Deleted Then
                        detDsn.Rows(j).Item("Lin") = j + 1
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

            m.Dispose()

        End If

    End Sub

    Private Sub EliminarSimCard()

        If detSimcard.Rows.Count = 0 Then
            TextBox22.Focus()
            Exit Sub
        End If

        If Linea_7 = 0 Then
            Exit Sub
        Else

            Dim m As New frmMensaje
            m.lblMensaje.Text = "Desea eliminar el Detalle " & detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD") & " "
            m.ShowDialog()

            If m.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim j As Integer
                Dim link As New DataSet
                Dim i As Integer
                i = Linea_7 - 1
                detSimcard.Rows(i).Delete()
                EstadoDetalle7 = 1
                Linea_7 = 0

                For j = 0 To detSimcard.Rows.Count - 1
                    If detSimcard.Rows(j).RowState <> DataRowState.Deleted Then
                        detSimcard.Rows(j).Item("Lin") = j + 1
                    End If
                Next

                If detSimcard.Rows.Count = 0 Then
                    dgSimcard.TableStyles.Clear()
                    dgSimcard.DataSource = Nothing
                End If

                MakeStyleSimcard()
                TextBox22.Text = ""
                TextBox22.Focus()

            Else
                EstadoDetalle7 = 2
            End If

            m.Dispose()

        End If

    End Sub

    Private Sub EliminarTarjeta()

        If detTarjeta.Rows.Count = 0 Then
            TextBox5.Focus()
            Exit Sub
        End If

        If Linea_8 = 0 Then
            Exit Sub
        Else

            Dim m As New frmMensaje
            m.lblMensaje.Text = "Desea eliminar el Detalle " & detTarjeta.Rows(Linea_8 - 1).Item("NumTpy") & " "
            m.ShowDialog()

            If m.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim j As Integer
                Dim link As New DataSet
                Dim i As Integer
                i = Linea_8 - 1
                detTarjeta.Rows(i).Delete()
                EstadoDetalle8 = 1
                Linea_8 = 0

                For j = 0 To detTarjeta.Rows.Count - 1
                    If detTarjeta.Rows(j).RowState <> DataRowState.Deleted Then
                        detTarjeta.Rows(j).Item("Lin") = j + 1
                    End If
                Next

                If detTarjeta.Rows.Count = 0 Then
                    dgTarjeta.TableStyles.Clear()
                    dgTarjeta.DataSource = Nothing
                End If

                MakeStyleTarjeta()
                TextBox5.Text = ""
                TextBox20.Text = ""
                TextBox5.Focus()

            Else
                EstadoDetalle8 = 2
            End If

            m.Dispose()

        End If

    End Sub

    Private Sub pbEliminarDsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarDsn.Click
        EliminarESN()
    End Sub

    Private Sub Compra_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.F5 Then
            DeshabilitarPaneles()
            Panel3.Visible = True
            AgregarNuevaOrden()
        End If

        If e.KeyCode = Keys.F6 Then
            DeshabilitarPaneles()
            Panel5.Visible = True
            AgregarNuevoPorcentaje()
        End If

        If e.KeyCode = Keys.F7 Then
            DeshabilitarPaneles()
            Panel4.Visible = True
            AgregarNuevoGasto()
        End If

        If e.KeyCode = Keys.F2 Then
            DeshabilitarPaneles()
            Panel9.Visible = True
            Panel9.BringToFront()
            cmdSalirRango.Focus()
        End If

        If e.KeyCode = Keys.F3 Then
            DeshabilitarPaneles()
            Panel7.Visible = True
            Panel7.BringToFront()
            TextBox21.Enabled = False
            Button4.Focus()
        End If

        If e.KeyCode = Keys.F4 Then
            DeshabilitarPaneles()
            Panel8.Visible = True
            Panel8.BringToFront()
            TextBox22.Enabled = False
            Button6.Focus()
        End If

        If e.KeyCode = Keys.F8 And cmdFormaPago.Enabled = True Then
            cmdFormaPago_Click(Nothing, Nothing)
        End If

        If e.KeyCode = Keys.Escape Then
            If Panel1.Visible = True Then
                Panel1.Visible = False
                HabilitarPaneles()
            ElseIf Panel3.Visible = True Then
                Panel3.Visible = False
                HabilitarPaneles()
            ElseIf Panel4.Visible = True Then
                Panel4.Visible = False
                HabilitarPaneles()
            ElseIf Panel5.Visible = True Then
                Panel5.Visible = False
                HabilitarPaneles()
            ElseIf Panel6.Visible = True Then
                Panel6.Visible = False
                HabilitarPaneles()
                CapturarRangos()
            ElseIf Panel7.Visible = True Then
                Panel7.Visible = False
                HabilitarPaneles()
            ElseIf Panel8.Visible = True Then
                Panel8.Visible = False
                HabilitarPaneles()
            ElseIf Panel9.Visible = True Then
                Panel9.Visible = False
                HabilitarPaneles()
            Else
            End If
        Else
        End If

    End Sub

    Private Sub pbEliminarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarSimcard.Click
        EliminarSimCard()
    End Sub

    Private Sub pbAgregarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAgregarSimcard.Click
        CargarSimCard()
    End Sub

    Private Sub Button6_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        HabilitarPaneles()
        Panel8.Visible = False
        TextBox9.Focus()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Panel8.Visible = True
    End Sub

    Private Sub HabilitarShow()

        cmdMostrarTPY.Enabled = True
        cmdMostrarSimcard.Enabled = True
        CmdMostrarESN.Enabled = True

    End Sub

    Private Sub DesHabilitarShow()

        cmdMostrarTPY.Enabled = False
        cmdMostrarSimcard.Enabled = False
        CmdMostrarESN.Enabled = False

    End Sub

End Class
End Namespace
