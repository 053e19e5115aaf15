Imports Funcion
Namespace Stock
Partial Public Class DevolucionTORVELIX
    Inherits System.Windows.Forms.Form

    Private Sub EliminarTpy()
        If detTarjetas.Rows.Count = 0 Then
            TextBox17.Focus()
            Exit Sub
        End If
        If Linea_8 <> 0 Then
            Dim detMsgBox As New frmMensaje
            detMsgBox.lblMensaje.Text = "Desea eliminar el Detalle " & detTarjetas.Rows(Linea_8 - 1).Item("NUMTPY") & " "
            detMsgBox.ShowDialog()
            If detMsgBox.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                Dim ds As New DataSet
                Dim i As Integer
                i = Linea_8 - 1

                detTarjetas.Rows(i).Delete()
                EstadoDetalle8 = 0
                Linea_8 = 0
                For i = 0 To detTarjetas.Rows.Count - 1
                    If detTarjetas.Rows(i).RowState <> DataRowState.Deleted Then
                        detTarjetas.Rows(i).Item("Lin") = i + 1
                    End If
                Next
                If detTarjetas.Rows.Count = 0 Then
                    dgTarjeta.TableStyles.Clear()
                    dgTarjeta.DataSource = Nothing
                End If
                MakeStyleTarjetas()
                TextBox17.Text = ""
                TextBox17.Focus()
            Else
                EstadoDetalle8 = 2
            End If
            detMsgBox.Dispose()
        End If
    End Sub

    Private Sub cmdMostrarTPY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarTPY.Click
        DeshabilitarPaneles()
        Panel1.Visible = True
        Panel1.BringToFront()
        TextBox17.Enabled = False
        cmdAceptarTpy.Focus()
    End Sub

    Private Function MakeStyleTarjetas()
        Dim tsDet As New DataGridTableStyle
        tsDet.MappingName = "Tarjetas"
        tsDet.AlternatingBackColor = Color.LightGray
        tsDet.AllowSorting = False
        Dim csDet As New DataGridTextBoxColumn
        ''Linea0
        csDet.MappingName = "Lin"
        csDet.HeaderText = "Línea"
        csDet.Width = 50
        tsDet.GridColumnStyles.Add(csDet)
        ''CodProducto
        csDet = New DataGridTextBoxColumn()
        csDet.MappingName = "CodProducto"
        csDet.HeaderText = "CodProducto"
        csDet.Width = 0
        tsDet.GridColumnStyles.Add(csDet)
        ''Descripcion
        csDet = New DataGridTextBoxColumn()
        csDet.MappingName = "Descripcion"
        csDet.HeaderText = "Descripcion"
        csDet.Width = 0
        tsDet.GridColumnStyles.Add(csDet)
        ''TPY
        csDet = New DataGridTextBoxColumn()
        csDet.MappingName = "NUMTPY"
        csDet.HeaderText = "Tpy Nº."
        csDet.Width = Me.Width - 520
        tsDet.GridColumnStyles.Add(csDet)
        ''Cantidad
        csDet = New DataGridTextBoxColumn()
        csDet.MappingName = "Cantidad"
        csDet.HeaderText = "Cantidad"
        csDet.Width = 55
        tsDet.GridColumnStyles.Add(csDet)

        tsDet.SelectionBackColor = Color.PaleGreen
        dgTarjeta.ReadOnly = True
        dgTarjeta.TableStyles.Clear()
        dgTarjeta.TableStyles.Add(tsDet)
    End Function

    Private Sub dgSimcard_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgSimcard.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)

            Dim hti As DataGrid.HitTestInfo
            hti = dg.HitTest(e.X, e.Y)

            Linea_7 = dgSimcard.Item(hti.Row, 0)
            dgSimcard.Select(hti.Row)

            CargarLineaSimcard()

        Catch
        Finally
        End Try
    End Sub
    Private Sub _MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgTarjeta.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)

            Dim hti As DataGrid.HitTestInfo
            hti = dg.HitTest(e.X, e.Y)

            Linea_8 = dgTarjeta.Item(hti.Row, 0)
            dgTarjeta.Select(hti.Row)

            CargarLineaTarjetas()

        Catch
        Finally
        End Try
    End Sub
    Private Sub CargarLineaSimcard()
        Panel9.Tag = detSimcard.Rows(Linea_7 - 1).Item("CodProducto")
        TextBox5.Tag = detSimcard.Rows(Linea_7 - 1).Item("CodSimcard")
        TextBox5.Text = detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD")
        TextBox5.Focus()
        EstadoDetalle7 = 2
    End Sub
    Private Sub CargarLineaTarjetas()
        Panel1.Tag = detTarjetas.Rows(Linea_8 - 1).Item("CodProducto")
        TextBox17.Tag = detTarjetas.Rows(Linea_8 - 1).Item("CodTpy")
        TextBox17.Text = detTarjetas.Rows(Linea_8 - 1).Item("NUMTPY")
        TextBox17.Focus()
        EstadoDetalle8 = 2
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Button6.Focus()
            Case Keys.Up
                Button6.Focus()
            Case Else
        End Select
    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                cmdAceptarTpy.Focus()
            Case Keys.Up
                cmdAceptarTpy.Focus()
            Case Else
        End Select
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress

        Dim Teclas As Short = Asc(e.KeyChar)

        If Teclas = Keys.Enter Then
            cmdAceptarTpy.Focus()
        End If


        If Teclas = 42 Then

            If TextBox7.Tag <> 0 Then
                MdBuscador.Buscar_Tabla("TPYSTOCK S LEFT OUTER JOIN VENTAS V  ON S.CODVENTA  = V.CODVENTA",
                                        "ISNULL(CONVERT(VARCHAR(10),V.FECHAVENTA,103),'')",
                                        "S.CODTPY",
                                      "S.NUMPTY",
                                      "Buscar TPY",
                                      "S.ESTADO = 1 AND S.CODPRODUCTO = " & TextBox9.Tag & " AND S.CODVENTA = " & TextBox7.Tag & " ----AND CODEMPRESA = ",
                                      "", "", "", "", "", "", "", "", "", "", "")
            Else
                MdBuscador.Buscar_Tabla("TPYSTOCK S LEFT OUTER JOIN VENTAS V  ON S.CODVENTA  = V.CODVENTA",
                                        "ISNULL(CONVERT(VARCHAR(10),V.FECHAVENTA,103),'')",
                                        "S.CODTPY",
                                      "S.NUMPTY",
                                      "Buscar TPY",
                                      "S.ESTADO = 1 AND S.CODPRODUCTO = " & TextBox9.Tag & " AND S.CODVENTA IS NOT NULL ----AND CODEMPRESA = ",
                                      "", "", "", "", "", "", "", "", "", "", "")
            End If

            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox17.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox17.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If Teclas = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If TextBox17.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODTPY", "TPYSTOCK", "NUMPTY = '" & Replace(TextBox17.Text.Trim, "'", "''") & "' AND ESTADO =  1 AND CODPRODUCTO = " & TextBox9.Tag & " AND CODVENTA IS NOT NULL ----- ", "", "") > 0 Then
                If TextBox7.Text.Trim.Length > 0 Then
                    TextBox17.Tag = funcion.Validar_Tabla("CODTPY", "TPYSTOCK", "NUMPTY = '" & Replace(TextBox17.Text.Trim, "'", "''") & "' AND ESTADO = 1  AND CODPRODUCTO = " & TextBox9.Tag & " AND CODVENTA = " & TextBox7.Tag & "  ----", "", EmpCodigo)
                Else
                    TextBox17.Tag = funcion.Validar_Tabla("CODTPY", "TPYSTOCK", "NUMPTY = '" & Replace(TextBox17.Text.Trim, "'", "''") & "' AND ESTADO = 1  AND CODPRODUCTO = " & TextBox9.Tag & " AND CODVENTA IS NOT NULL  ----", "", EmpCodigo)

                End If
                If TextBox17.Tag = 0 Then
                    If TextBox7.Text.Trim.Length > 0 Then
                        Mensajes("Tpy Nº " & TextBox17.Text.Trim & " no pertenece a la Factura de referencia ")
                    Else
                        Mensajes("Tpy Nº " & TextBox17.Text.Trim & " no existe o no se ha vendido aún ")

                    End If

                    TextBox17.Focus()
                End If
            Else
                TextBox17.Tag = 0
                Mensajes("Tpy Nº " & TextBox17.Text.Trim & " no existe o no se ha vendido aún ")

                TextBox17.Focus()
            End If
            If TextBox17.Tag <> 0 Then CargarTpy()
        End If
    End Sub

    Private Sub CargarTpy()
        If TextBox17.Text.Trim.Length = 0 Then
            TextBox17.Focus()
            Exit Sub
        End If

        detTarjetas.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""

        If detTarjetas.DefaultView.Count = CantidadAux And EstadoDetalle8 = 0 Then
            Mensajes("La cantidad de Tpy´s cargada no puede superar a la Cantidad de Devolución...")
            TextBox17.Text = ""
            TextBox17.Focus()
            detTarjetas.DefaultView.RowFilter = ""
            dgTarjeta.DataSource = detTarjetas

            Exit Sub
        End If

        detTarjetas.DefaultView.RowFilter = ""
        dgTarjeta.DataSource = detTarjetas

        Dim i As Integer

        For i = 0 To detTarjetas.Rows.Count - 1
            If TextBox17.Text = detTarjetas.Rows(i).Item("NUMTPY") Then
                Mensajes("TPY ya fue cargado en el detalle...")
                TextBox17.Focus()
                Exit Sub
            End If
        Next

        MakeDataseTarjetas()

        MakeStyleTarjetas()
        dgTarjeta.DataSource = detTarjetas

        TextBox17.Text = ""
        TextBox17.Focus()
    End Sub
    Private Sub MakeDataseTarjetas()
        If detTarjetas.Rows.Count = 0 Then
            MakeTableTarjetas()
        End If
        If EstadoDetalle8 = 2 Then


            detTarjetas.Rows(Linea_8 - 1).Item("CodProducto") = Panel1.Tag
            detTarjetas.Rows(Linea_8 - 1).Item("CodTpy") = TextBox17.Tag
            detTarjetas.Rows(Linea_8 - 1).Item("Descripcion") = TextBox10.Text
            detTarjetas.Rows(Linea_8 - 1).Item("NUMTPY") = TextBox17.Text
            detTarjetas.Rows(Linea_8 - 1).Item("Cantidad") = 1

            Linea_8 = 0
            EstadoDetalle8 = 0
        Else
            Dim Lin As Integer
            Dim row As DataRow
            Lin = detTarjetas.Rows.Count + 1
            row = detTarjetas.NewRow
            row.Item("Lin") = Lin
            detTarjetas.Rows.Add(row)
            detTarjetas.Rows(Lin - 1).Item("CodProducto") = TextBox9.Tag
            detTarjetas.Rows(Lin - 1).Item("CodTpy") = TextBox17.Tag
            detTarjetas.Rows(Lin - 1).Item("Descripcion") = TextBox10.Text
            detTarjetas.Rows(Lin - 1).Item("NUMTPY") = TextBox17.Text
            detTarjetas.Rows(Lin - 1).Item("Cantidad") = 1

        End If
    End Sub
    Private Function MakeTableTarjetas()
        detTarjetas = New DataTable("Tarjetas")
        Dim ColLin As New DataColumn("Lin", System.Type.GetType("System.Int64"))
        Dim ColCodProducto As New DataColumn("CodTpy", System.Type.GetType("System.String"))
        Dim ColNumSimcard As New DataColumn("CodProducto", System.Type.GetType("System.String"))
        Dim Coldescripcion As New DataColumn("Descripcion", System.Type.GetType("System.String"))
        Dim Col6 As New DataColumn("NUMTPY", System.Type.GetType("System.String"))
        Dim Col7 As New DataColumn("Cantidad", System.Type.GetType("System.String"))
        detTarjetas.Columns.Add(ColLin)
        detTarjetas.Columns.Add(ColCodProducto)
        detTarjetas.Columns.Add(ColNumSimcard)
        detTarjetas.Columns.Add(Coldescripcion)
        detTarjetas.Columns.Add(Col6)
        detTarjetas.Columns.Add(Col7)
    End Function
    Private Sub CargarTpyBinds()

        If TextBox1.Text.Trim.Length > 0 Then
            detTarjetas = sentDevolucion.CargarTpy(CLng(TextBox1.Text))
            If detTarjetas.Rows.Count > 0 Then
                dgTarjeta.DataSource = detTarjetas
                MakeStyleTarjetas()

            Else
                dgTarjeta.DataSource = Nothing
            End If

        End If
    End Sub

    Private Sub Mensajes(ByVal Mensajes_desplegar As String)
        If Mensajes_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = Mensajes_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    Private Sub Label61_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label61.Validated
        If funcion.Validar_Tabla("CODDEVOLUCION", "DEVOLUCION", "TIMBRADO = " & Val(TextBox20.Text) & " AND NUMDEVOLUCION", Label61.Text, EmpCodigo) > 0 Then
            Mensajes("El número de devolución ya existe")
            Label61.Text = ""
            TextBox3.Focus()
        Else
            Mensajes("Número nuevo")
        End If
    End Sub

    Private Sub _KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If e.Control And e.Alt And e.KeyCode = Keys.C Then
            Dim proc As New Process
            proc.StartInfo.FileName = "calc.exe"
            proc.StartInfo.Arguments = "  "
            proc.Start()
            proc.Dispose()
        End If

        If e.KeyCode = Keys.F2 Then
            DeshabilitarPaneles()
            Panel1.Visible = True
            Panel1.BringToFront()
            TextBox17.Enabled = False
            cmdAceptarTpy.Focus()
        End If

        If e.KeyCode = Keys.F4 Then
            DeshabilitarPaneles()
            Panel9.Visible = True
            Panel9.BringToFront()
            TextBox5.Enabled = False
            Button6.Focus()
        End If
        If e.KeyCode = Keys.F3 Then
            DeshabilitarPaneles()
            Panel8.Visible = True
            Panel8.BringToFront()
            TextBox21.Enabled = False
            Button4.Focus()
        End If

        If e.KeyCode = Keys.Escape Then
            If Panel1.Visible Then
                Panel1.Visible = False
                If cmdGrabar.Enabled Then
                    HabilitarPaneles()
                Else
                    Panel2.Enabled = True
                    cmdNuevo.Focus()
                End If

                Exit Sub
            End If
            If Panel8.Visible Then
                Panel8.Visible = False
                If cmdGrabar.Enabled Then
                    HabilitarPaneles()
                Else
                    Panel2.Enabled = True
                    cmdNuevo.Focus()
                End If

                Exit Sub
            End If
            If Panel9.Visible Then
                Panel9.Visible = False
                If cmdGrabar.Enabled Then
                    HabilitarPaneles()
                Else
                    Panel2.Enabled = True
                    cmdNuevo.Focus()
                End If

                Exit Sub
            End If

            Exit Sub
        End If


    End Sub

    Private Sub TextBox20_Validated(sender As Object, e As EventArgs) Handles TextBox20.Validated

        Dim ValidaComprobante1 As Long
        Dim ValidaComprobante2 As Long
        Dim Procesar As String

        HOY = CType(Fecha1, TextBox).Text
        ValidaComprobante1 = funcion.Validar_Tabla("RANGO1",
                                  "RANGOVENDEDOR",
                                  "CODCOMPROBANTE=" & TextBox3.Tag & " AND NROTIMBRADO =" & Val(TextBox20.Text) & " AND CODVENDEDOR ",
                                  TextBox13.Tag,
                                  EmpCodigo)

        ValidaComprobante2 = funcion.Validar_Tabla("RANGO2",
                                  "RANGOVENDEDOR",
                                  "CODCOMPROBANTE=" & TextBox3.Tag & " AND NROTIMBRADO =" & Val(TextBox20.Text) & " AND CODVENDEDOR ",
                                  TextBox13.Tag,
                                  EmpCodigo)

        NroTimbrado = TextBox20.Text

        If CDbl(TextBox4.Text) < ValidaComprobante1 Or CDbl(TextBox4.Text) > ValidaComprobante2 Then
            Mensajes("El numero de comprobante no esta dentro del rango de ese timbrado. Favor verificar!")
            TextBox20.Focus()
        Else
            FechaValidez = funcion.Descripcion_Tabla("FECHAVALIDEZ",
                                 "RANGOVENDEDOR",
                                 "CODCOMPROBANTE = " & TextBox3.Tag & " AND NROTIMBRADO = " & Val(TextBox20.Text) & " AND CODVENDEDOR",
                                 TextBox13.Tag,
                                 EmpCodigo)

            Procesar = funcion.Descripcion_Tabla("CONTROLTIMBRADO",
                                 "TIPOCOMPROBANTE",
                                 " CODCOMPROBANTE ",
                                 TextBox3.Tag,
                                 EmpCodigo)

            If CDbl(Procesar) = 1 Then
                If NroTimbrado = "0" Then
                    Mensajes("El numero de comprobante no esta dentro del rango de ese timbrado. Favor verificar!")
                    TextBox20.Text = ""
                    TextBox20.Focus()
                    Exit Sub
                Else
                    If CDate(FechaValidez) < HOY Then
                        Mensajes("El número de timbrado ha expirado. Favor verificar")
                        TextBox20.Focus()
                    Else

                    End If
                End If


            Else

            End If
        End If
    End Sub

    Private Sub TextBox20_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox20_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox20.KeyPress

        Dim Teclas As Short = Asc(e.KeyChar)

        If Teclas = Keys.Enter Then
            TextBox6.Focus()
        End If

        If Teclas = 0 Then
            e.Handled = True
        End If

    End Sub
End Class
End Namespace
