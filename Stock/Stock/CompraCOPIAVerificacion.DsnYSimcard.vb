Imports BD.Seguridad
Imports BD.Funciones
Imports BD.MasterPersona
Namespace Stock
Partial Public Class CompraCOPIAVerificacion
    Inherits System.Windows.Forms.Form

    Private Function MakeTableTarjeta()
        detTarjeta = New DataTable("Tarjeta")
        Dim Lin1 As New DataColumn("Lin", GetType(Int64))
        Dim CodProducto As New DataColumn("CodProducto", GetType(String))
        Dim NumTpy As New DataColumn("NumTpy", GetType(String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim CantidadTotal As New DataColumn("CantidadTotal", GetType(String))
        Dim DesdeCodigo As New DataColumn("DesdeCodigo", GetType(String))
        Dim HastaCodigo As New DataColumn("HastaCodigo", GetType(String))
        Dim CuatroPrimero As New DataColumn("CuatroPrimero", GetType(String))
        Dim CuatroUltimo As New DataColumn("CuatroUltimo", GetType(String))
        Dim Anteriores As New DataColumn("Anteriores", GetType(String))
        Dim Despues As New DataColumn("Despues", GetType(String))

        detTarjeta.Columns.Add(Lin1)
        detTarjeta.Columns.Add(CodProducto)
        detTarjeta.Columns.Add(NumTpy)
        detTarjeta.Columns.Add(Cantidad)
        detTarjeta.Columns.Add(CantidadTotal)
        detTarjeta.Columns.Add(DesdeCodigo)
        detTarjeta.Columns.Add(HastaCodigo)
        detTarjeta.Columns.Add(CuatroPrimero)
        detTarjeta.Columns.Add(CuatroUltimo)
        detTarjeta.Columns.Add(Anteriores)
        detTarjeta.Columns.Add(Despues)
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

        Select Case Asc(e.KeyChar)
            Case Windows.Forms.Keys.Enter
                TextBox20.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Select Case Asc(e.KeyChar)
            Case Windows.Forms.Keys.Enter
                Button1.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then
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

        Dim Lin As Integer
        If TextBox21.Text.Trim.Length = 0 Then
            TextBox21.Focus()
            Exit Sub
        End If


        If TextBox21.Text.Trim.Length < 10 Then
            Mensaje(("El ESN debe tener al menos 10 digitos..."), WinPopup1)
            TextBox21.Focus()
            Exit Sub

        End If

        detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""
        If detDsn.DefaultView.Count = CantidadAux And EstadoDetalle6 = 1 Then

            Mensaje(("La cantidad de ESN cargada no puede superar a la Cantidad de la Compra..."), WinPopup1)
            TextBox21.Text = ""
            TextBox21.Focus()
            detDsn.DefaultView.RowFilter = ""
            Exit Sub
        End If
        detDsn.DefaultView.RowFilter = ""

        For Lin = 0 To detDsn.Rows.Count - 1
            If TextBox21.Text = detDsn.Rows(Lin).Item("ESN") Then
                Mensajes("ESN ya fue cargado en el detalle...")
                TextBox21.Focus()
                Exit Sub
            End If
        Next

        Call MakeDataseDsn()
        Call MakeStyleDSN()
        dgDsn.DataSource = detDsn
        Lin = detDsn.Rows.Count - 1
        Dim CurrentCell As New DataGridCell(Lin, 0)
        dgDsn.CurrentCell = CurrentCell
        TextBox21.Text = ""
        TextBox21.Focus()
    End Sub

    Private Sub CargarSimCard()
        Dim Lin As Integer
        If TextBox22.Text.Trim.Length = 0 Then
            TextBox22.Focus()
            Exit Sub
        End If
        If TextBox22.Text.Trim.Length < 10 Then
            Mensaje(("El Número de Simcard no es válido..."), WinPopup1)
            TextBox22.Focus()
            Exit Sub
        End If

        detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""
        If detSimcard.DefaultView.Count = CantidadAux And EstadoDetalle7 = 1 Then
            Mensaje(("La cantidad de SimCard cargada no puede superar a la Cantidad de la Compra..."), WinPopup1)
            TextBox22.Text = ""
            TextBox22.Focus()
            detSimcard.DefaultView.RowFilter = ""
            dgSimcard.DataSource = detSimcard
            Exit Sub
        End If

        detSimcard.DefaultView.RowFilter = ""
        For Lin = 0 To detSimcard.Rows.Count - 1
            If TextBox22.Text = detSimcard.Rows(Lin).Item("NUMSIMCARD") Then
                Mensaje(("SIMCARD ya fue cargado en el detalle..."), WinPopup1)
                TextBox22.Focus()
                Exit Sub
            End If
        Next
        detSimcard.DefaultView.RowFilter = ""

        Call MakeDataseSimCard()
        Call MakeStyleSimcard()
        dgSimcard.DataSource = detSimcard
        Lin = detSimcard.Rows.Count - 1
        Dim CurrentCell As New DataGridCell(Lin, 0)
        dgSimcard.CurrentCell = CurrentCell
        TextBox22.Text = ""
        TextBox22.Focus()
    End Sub

    Private Sub MakeDataseDsn()
        If detDsn.Rows.Count = 0 Then MakeTableDsn()
        If EstadoDetalle6 = 2 Then
            detDsn.Rows(Linea_6 - 1).Item("CodProducto") = TextBox21.Tag
            detDsn.Rows(Linea_6 - 1).Item("Descripcion") = TextBox10.Text
            detDsn.Rows(Linea_6 - 1).Item("ESN") = TextBox21.Text
            detDsn.Rows(Linea_6 - 1).Item("Cantidad") = 1
            Linea_6 = 0
            EstadoDetalle6 = 1
        Else
            Dim Index As Integer = detDsn.Rows.Count + 1
            Dim myRowDSN As DataRow
            myRowDSN = detDsn.NewRow()
            myRowDSN("Lin") = Index
            detDsn.Rows.Add(myRowDSN)
            detDsn.Rows(Index - 1).Item("CodProducto") = TextBox9.Tag
            detDsn.Rows(Index - 1).Item("Descripcion") = TextBox10.Text
            detDsn.Rows(Index - 1).Item("ESN") = TextBox21.Text
            detDsn.Rows(Index - 1).Item("Cantidad") = 1
        End If
    End Sub

    Private Sub MakeDataseSimCard()
        If detSimcard.Rows.Count = 0 Then MakeTableSimcard()
        If EstadoDetalle7 = 2 Then
            detSimcard.Rows(Linea_7 - 1).Item("CodProducto") = TextBox22.Tag
            detSimcard.Rows(Linea_7 - 1).Item("Descripcion") = TextBox10.Text
            detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD") = TextBox22.Text
            detSimcard.Rows(Linea_7 - 1).Item("Cantidad") = 1
            Linea_7 = 0
            EstadoDetalle7 = 1
        Else
            Dim Index As Integer = detSimcard.Rows.Count + 1
            Dim myRowDSN As DataRow
            myRowDSN = detSimcard.NewRow()
            myRowDSN("Lin") = Index
            detSimcard.Rows.Add(myRowDSN)
            detSimcard.Rows(Index - 1).Item("CodProducto") = TextBox9.Tag
            detSimcard.Rows(Index - 1).Item("Descripcion") = TextBox10.Text
            detSimcard.Rows(Index - 1).Item("NUMSIMCARD") = TextBox22.Text
            detSimcard.Rows(Index - 1).Item("Cantidad") = 1
        End If
    End Sub

    Private Sub dgDsn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDsn.MouseUp
        Try
            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo
            myHitTest = myGrid.HitTest(e.X, e.Y)

            Linea_6 = dgDsn.Item(myHitTest.Row, 0)
            dgDsn.Select(myHitTest.Row)
            CargarLineaDsn()
        Catch ex As Exception

        Finally
        End Try
    End Sub

    Private Sub dgSimcard_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgSimcard.MouseUp
        Try
            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo
            myHitTest = myGrid.HitTest(e.X, e.Y)

            Linea_7 = dgSimcard.Item(myHitTest.Row, 0)
            dgSimcard.Select(myHitTest.Row)
            CargarLineaSimcard()
        Catch ex As Exception

        Finally
        End Try
    End Sub

    Private Sub dgTarjeta_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgTarjeta.MouseUp
        Try
            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo
            myHitTest = myGrid.HitTest(e.X, e.Y)

            Linea_8 = dgTarjeta.Item(myHitTest.Row, 0)
            dgTarjeta.Select(myHitTest.Row)
            CargarLineaTarjeta()
        Catch ex As Exception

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
        Call CargarDsn()
    End Sub

    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Select Case Asc(e.KeyChar)
            Case Trim(Str(Keys.Enter))
                If TextBox21.Text.Trim.Length = 0 Then
                    Button4.Focus()
                Else
                    pbAgregarDsn.Focus()
                End If
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Select Case Asc(e.KeyChar)
            Case Trim(Str(Keys.Enter))
                If TextBox22.Text.Trim.Length = 0 Then
                    Button6.Focus()
                Else
                    pbAgregarSimcard.Focus()
                End If
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated

        If TextBox21.Text.Trim.Length = 15 Then

            If Funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN", TextBox21.Text.Trim.Replace("'", "''") & "'" + "AND  CODPRODUCTO = " & TextBox9.Tag & "" & "  AND ESTADO = 0 ----", EmpCodigo) > 0 Then
                Mensajes("Número de ESN ya se encuentra cargado en el Stock de Equipos...")
                TextBox21.Focus()
                Exit Sub
            End If
            CargarDsn()
        ElseIf TextBox21.Text.Trim.Length > 0 Then
            Mensaje(("La serie debe tener más de 15 digitos"))
            TextBox21.Focus()
            Exit Sub
        End If
    End Sub


    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
        If TextBox22.Text.Trim.Length > 0 Then
            If Funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD", TextBox22.Text.Trim.Replace("'", "''") & "' AND CODPRODUCTO = " & TextBox9.Tag & "" & "  AND ESTADO = 0 ----", EmpCodigo) > 0 Then
                Mensajes("Número de Simcard ya se encuentra cargado en el Stock de Simcard's...")
                TextBox22.Focus()
                Exit Sub
            End If
            Call CargarSimCard()
        End If

    End Sub

    Private Sub EliminarESN()
        If detDsn.Rows.Count = 0 Then TextBox21.Focus() : Exit Sub
        If Linea_6 = 0 Then Exit Sub
        Dim VentanaMensaje As New frmMensaje
        VentanaMensaje.lblMensaje.Text = "Desea eliminar el Detalle " & detDsn.Rows(Linea_6 - 1).Item("ESN") & " "
        VentanaMensaje.ShowDialog()
        If VentanaMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
            Dim nuevects = New DataSet
            Dim Linea As Integer
            Linea = Linea_6 - 1
            detDsn.Rows(Linea).Delete()
            EstadoDetalle6 = 1
            Linea_6 = 0
            For i = 0 To detDsn.Rows.Count - 1
                If detDsn.Rows(i).RowState <> DataRowState.Deleted Then
                    detDsn.Rows(i).Item("Lin") = i + 1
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
        VentanaMensaje.Dispose()
    End Sub
    Private Sub EliminarSimCard()
        If detSimcard.Rows.Count = 0 Then TextBox22.Focus() : Exit Sub
        If Linea_7 = 0 Then Exit Sub
        Dim VentanaMensaje As New frmMensaje
        VentanaMensaje.lblMensaje.Text = "Desea eliminar el Detalle " & detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD") & " "
        VentanaMensaje.ShowDialog()
        If VentanaMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
            Dim nuevects = New DataSet
            Dim Linea As Integer
            Linea = Linea_7 - 1
            detSimcard.Rows(Linea).Delete()
            EstadoDetalle7 = 1
            Linea_7 = 0
            For i = 0 To detSimcard.Rows.Count - 1
                If detSimcard.Rows(i).RowState <> DataRowState.Deleted Then
                    detSimcard.Rows(i).Item("Lin") = i + 1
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
        VentanaMensaje.Dispose()
    End Sub

    Private Sub EliminarTarjeta()
        If detTarjeta.Rows.Count = 0 Then TextBox5.Focus() : Exit Sub
        If Linea_8 = 0 Then Exit Sub
        Dim VentanaMensaje As New frmMensaje
        VentanaMensaje.lblMensaje.Text = "Desea eliminar el Detalle " & detTarjeta.Rows(Linea_8 - 1).Item("NumTpy") & " "
        VentanaMensaje.ShowDialog()
        If VentanaMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
            Dim nuevects = New DataSet
            Dim Linea As Integer
            Linea = Linea_8 - 1
            detTarjeta.Rows(Linea).Delete()
            EstadoDetalle8 = 1
            Linea_8 = 0
            For i = 0 To detTarjeta.Rows.Count - 1
                If detTarjeta.Rows(i).RowState <> DataRowState.Deleted Then
                    detTarjeta.Rows(i).Item("Lin") = i + 1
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
        VentanaMensaje.Dispose()
    End Sub

    Private Sub pbEliminarDsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarDsn.Click
        Call EliminarESN()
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
            Call cmdFormaPago_Click(Nothing, Nothing)
        End If

        If e.KeyCode = Keys.Escape Then
            If Panel1.Visible = True Then
                Panel1.Visible = False
                HabilitarPaneles()
                Exit Sub
            End If

            If Panel3.Visible = True Then
                Panel3.Visible = False
                HabilitarPaneles()
                Exit Sub
            End If

            If Panel4.Visible = True Then
                Panel4.Visible = False
                HabilitarPaneles()
                Exit Sub
            End If

            If Panel5.Visible = True Then
                Panel5.Visible = False
                HabilitarPaneles()
                Exit Sub
            End If

            If Panel6.Visible = True Then
                Panel6.Visible = False
                HabilitarPaneles()
                CapturarRangos()
                Exit Sub
            End If

            If Panel7.Visible = True Then
                Panel7.Visible = False
                HabilitarPaneles()
                Exit Sub
            End If

            If Panel8.Visible = True Then
                Panel8.Visible = False
                HabilitarPaneles()
                Exit Sub
            End If

            If Panel9.Visible = True Then
                Panel9.Visible = False
                HabilitarPaneles()
                Exit Sub
            End If

        End If

    End Sub

    Private Sub pbEliminarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarSimcard.Click
        Call EliminarSimCard()
    End Sub

    Private Sub pbAgregarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAgregarSimcard.Click
        Call CargarSimCard()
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

    Private Sub cmdMostrarTPY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarTPY.Click
        DeshabilitarPaneles()
        Panel9.Visible = True
        Panel9.BringToFront()
        cmdSalirRango.Focus()
    End Sub

    Private Sub CmdMostrarESN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMostrarESN.Click
        DeshabilitarPaneles()
        Panel7.Visible = True
        Panel7.BringToFront()
        TextBox21.Enabled = False
        Button4.Focus()
    End Sub

    Private Sub cmdMostrarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarSimcard.Click
        DeshabilitarPaneles()
        Panel8.Visible = True
        Panel8.BringToFront()
        TextBox22.Enabled = False
        Button6.Focus()
    End Sub

    Private Sub pbEliminarTarjetas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarTarjetas.Click
        Call EliminarTarjeta()
    End Sub

    Private Sub cmdSalirRango_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalirRango.Click
        HabilitarPaneles()
        Panel9.Visible = False
        TextBox9.Focus()
    End Sub

End Class
End Namespace
