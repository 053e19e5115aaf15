Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Data.SqlClient


Namespace Stock
Partial Public Class CompraCOPIA

    Inherits System.Windows.Forms.Form

    Private Function MakeStyleDSN()
        Dim ts As New System.Windows.Forms.DataGridTableStyle
        ts.MappingName = "detEsn"
        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False
        Dim csTbl As System.Windows.Forms.DataGridTextBoxColumn

        csTbl = New System.Windows.Forms.DataGridTextBoxColumn()
        csTbl.MappingName = "Lin"
        csTbl.HeaderText = "Línea"
        csTbl.Width = 50
        ts.GridColumnStyles.Add(csTbl)


        csTbl = New System.Windows.Forms.DataGridTextBoxColumn()
        csTbl.MappingName = "CodProducto"
        csTbl.HeaderText = "CodProducto"
        csTbl.Width = 0
        ts.GridColumnStyles.Add(csTbl)

        csTbl = New System.Windows.Forms.DataGridTextBoxColumn()
        csTbl.MappingName = "Descripcion"
        csTbl.HeaderText = "Descripcion"
        csTbl.Width = 0
        ts.GridColumnStyles.Add(csTbl)


        csTbl = New System.Windows.Forms.DataGridTextBoxColumn()
        csTbl.MappingName = "ESN"
        csTbl.HeaderText = "ESN"
        csTbl.Width = Width - 525
        ts.GridColumnStyles.Add(csTbl)

        csTbl = New System.Windows.Forms.DataGridTextBoxColumn()
        csTbl.MappingName = "Cantidad"
        csTbl.HeaderText = "Cantidad"
        csTbl.Width = 62
        ts.GridColumnStyles.Add(csTbl)

        'Select backcolor of a row
        ts.SelectionBackColor = Color.PaleGreen
        'and set the gridtables
        dgDsn.ReadOnly = True
        dgDsn.TableStyles.Clear()
        dgDsn.TableStyles.Add(ts)

    End Function

    Private Function MakeStyleSimcard()
        Dim ts As New DataGridTableStyle
        ts.MappingName = "SimCard"
        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False
        Dim csTbl As DataGridTextBoxColumn

        csTbl = New DataGridTextBoxColumn()
        csTbl.MappingName = "Lin"
        csTbl.HeaderText = "Línea"
        csTbl.Width = 50
        ts.GridColumnStyles.Add(csTbl)


        csTbl = New DataGridTextBoxColumn()
        csTbl.MappingName = "CodProducto"
        csTbl.HeaderText = "CodProducto"
        csTbl.Width = 0
        ts.GridColumnStyles.Add(csTbl)

        csTbl = New DataGridTextBoxColumn()
        csTbl.MappingName = "Descripcion"
        csTbl.HeaderText = "Descripcion"
        csTbl.Width = 0
        ts.GridColumnStyles.Add(csTbl)


        csTbl = New DataGridTextBoxColumn()
        csTbl.MappingName = "NUMSIMCARD"
        csTbl.HeaderText = "Número"
        csTbl.Width = Width - 530
        ts.GridColumnStyles.Add(csTbl)

        csTbl = New System.Windows.Forms.DataGridTextBoxColumn()
        csTbl.MappingName = "Cantidad"
        csTbl.HeaderText = "Cantidad"
        csTbl.Width = 50
        ts.GridColumnStyles.Add(csTbl)

        'Select backcolor of a row
        ts.SelectionBackColor = Color.PaleGreen
        'and set the gridtables
        dgSimcard.ReadOnly = True
        dgSimcard.TableStyles.Clear()
        dgSimcard.TableStyles.Add(ts)

    End Function

    Private Function MakeStyleRangosGenerados()
        Dim ts As New DataGridTableStyle
        ts.MappingName = "Rangos"
        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False
        Dim csTbl As DataGridTextBoxColumn

        csTbl = New DataGridTextBoxColumn()

        csTbl = New DataGridTextBoxColumn()
        csTbl.MappingName = "NumCompra"
        csTbl.HeaderText = "Compra Nro."
        csTbl.Width = 80
        ts.GridColumnStyles.Add(csTbl)

        csTbl = New DataGridTextBoxColumn()
        csTbl.MappingName = "CodigoBarra"
        csTbl.HeaderText = "Cod. Producto"
        csTbl.Width = 90
        ts.GridColumnStyles.Add(csTbl)

        csTbl = New DataGridTextBoxColumn()
        csTbl.MappingName = "Rango1"
        csTbl.HeaderText = "Desde"
        csTbl.Width = 120
        ts.GridColumnStyles.Add(csTbl)

        csTbl = New DataGridTextBoxColumn()
        csTbl.MappingName = "Rango2"
        csTbl.HeaderText = "Hasta"
        csTbl.Width = 120
        ts.GridColumnStyles.Add(csTbl)


        csTbl = New DataGridTextBoxColumn()
        csTbl.MappingName = "Cantidad"
        csTbl.HeaderText = "Cantidad"
        csTbl.Width = 85
        ts.GridColumnStyles.Add(csTbl)

        'Select backcolor of a row
        ts.SelectionBackColor = Color.PaleGreen
        'and set the gridtables
        dgRangosGenerados.ReadOnly = True
        dgRangosGenerados.TableStyles.Clear()
        dgRangosGenerados.TableStyles.Add(ts)

    End Function

    Private Function MakeTableTarjeta()
        detTarjeta = New DataTable("Tarjeta")
        Dim Item As DataColumn
        Item = New DataColumn("Lin", GetType(System.Int64))
        Dim CodProducto As DataColumn
        CodProducto = New DataColumn("CodProducto", GetType(System.String))
        Dim NumTpy As DataColumn
        NumTpy = New DataColumn("NumTpy", GetType(System.String))
        Dim Cantidad As DataColumn
        Cantidad = New DataColumn("Cantidad", GetType(System.String))
        Dim CantidadTotal As DataColumn
        CantidadTotal = New DataColumn("CantidadTotal", GetType(System.String))

        Dim DesdeCodigo As DataColumn
        DesdeCodigo = New DataColumn("DesdeCodigo", GetType(System.String))
        Dim HastaCodigo As DataColumn
        HastaCodigo = New DataColumn("HastaCodigo", GetType(System.String))

        Dim CuatroPrimero As DataColumn
        CuatroPrimero = New DataColumn("CuatroPrimero", GetType(System.String))
        Dim CuatroUltimo As DataColumn
        CuatroUltimo = New DataColumn("CuatroUltimo", GetType(System.String))

        Dim Anteriores As DataColumn
        Anteriores = New DataColumn("Anteriores", GetType(System.String))
        Dim Despues As DataColumn
        Despues = New DataColumn("Despues", GetType(System.String))

        detTarjeta.Columns.Add(Item)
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

    ' BOTON CANCELAR DETALLE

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

    ' FIN CANCELAR DETALLE

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox20.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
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

    '' PRODUCTO ESN

    Private Sub CargarDsn()
        Dim FilaImplicita, FilaExplicita As Integer
        Dim Ranura As DataGridCell

        If TextBox21.Text.Trim.Length = 0 Then
            TextBox21.Focus()
            Exit Sub
        End If

        If TextBox21.Text.Trim.Length < 10 Then
            Principal.Mensaje("El ESN debe tener al menos 10 digitos...", WinPopup1)
            TextBox21.Focus()
            Exit Sub
        End If

        detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""                                          'Filtrando por Producto ESN
        If detDsn.DefaultView.Count = CantidadAux And EstadoDetalle6 = 1 Then                                       'Verificando que la cantidad de ESN no supere la cantidad de la compra
            Principal.Mensaje("La cantidad de ESN cargada no puede superar a la Cantidad de la Compra...", WinPopup1)
            TextBox21.Text = ""
            TextBox21.Focus()
            Exit Sub
        End If
        detDsn.DefaultView.RowFilter = ""
        For FilaImplicita = 0 To detDsn.Rows.Count - 1
            If TextBox21.Text = detDsn.Rows(FilaImplicita).Item("ESN") Then                                         'Verififcando que no cargen ESNs Duplicados
                Mensajes("ESN ya fue cargado en el detalle...")
                TextBox21.Focus()
                Exit Sub
            End If
        Next

        MakeDataseDsn()
        MakeStyleDSN()
        dgDsn.DataSource = detDsn

        FilaExplicita = detDsn.Rows.Count - 1
        Ranura = New DataGridCell(FilaExplicita, 0)
        dgDsn.CurrentCell = Ranura
        TextBox21.Text = ""
        TextBox21.Focus()
    End Sub

    'Carga de SimCard's
    Private Sub CargarSimCard()
        Dim FilaImplicita, FilaExplicita As Integer
        Dim Ranura As DataGridCell

        If TextBox22.Text.Trim.Length = 0 Then
            TextBox22.Focus()
            Exit Sub
        End If

        If TextBox22.Text.Trim.Length < 10 Then
            Principal.Mensaje("El Número de Simcard no es válido...", WinPopup1)
            TextBox22.Focus()
            Exit Sub
        End If

        detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""                                      'Filtrando por Producto Simcard
        If detSimcard.DefaultView.Count = CantidadAux And EstadoDetalle7 = 1 Then                                   'Verificando que la cantidad de Simcard's no supere la cantidad de la compra
            Principal.Mensaje("La cantidad de SimCard cargada no puede superar a la Cantidad de la Compra...", WinPopup1)
            TextBox22.Text = ""
            TextBox22.Focus()
            detSimcard.DefaultView.RowFilter = ""
            dgSimcard.DataSource = detSimcard
            Exit Sub
        End If
        detSimcard.DefaultView.RowFilter = ""
        For FilaImplicita = 0 To detSimcard.Rows.Count - 1
            If TextBox22.Text = detSimcard.Rows(FilaImplicita).Item("NUMSIMCARD") Then                              'Verififcando que no cargen Simcards Duplicadas
                Principal.Mensaje("SIMCARD ya fue cargado en el detalle...", WinPopup1)
                TextBox22.Focus()
                Exit Sub
            End If
        Next

        detSimcard.DefaultView.RowFilter = ""
        MakeDataseSimCard()
        MakeStyleSimcard()
        dgSimcard.DataSource = detSimcard

        FilaExplicita = detSimcard.Rows.Count - 1
        Ranura = New DataGridCell(FilaExplicita, 0)
        dgSimcard.CurrentCell = Ranura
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
            Exit Sub
        End If

        Dim DRproducto As DataRow
        Dim fila As Integer
        fila = detDsn.Rows.Count + 1

        DRproducto = detDsn.NewRow
        DRproducto("Lin") = fila
        detDsn.Rows.Add(DRproducto)
        detDsn.Rows(fila - 1).Item("CodProducto") = TextBox9.Tag
        detDsn.Rows(fila - 1).Item("Descripcion") = TextBox10.Text
        detDsn.Rows(fila - 1).Item("ESN") = TextBox21.Text
        detDsn.Rows(fila - 1).Item("Cantidad") = 1
    End Sub

    'Armado de Dataset Simcards
    Private Sub MakeDataseSimCard()
        If detSimcard.Rows.Count = 0 Then MakeTableSimcard()
        If EstadoDetalle7 = 2 Then
            detSimcard.Rows(Linea_7 - 1).Item("CodProducto") = TextBox22.Tag
            detSimcard.Rows(Linea_7 - 1).Item("Descripcion") = TextBox10.Text
            detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD") = TextBox22.Text
            detSimcard.Rows(Linea_7 - 1).Item("Cantidad") = 1

            Linea_7 = 0
            EstadoDetalle7 = 1
            Exit Sub
        End If

        Dim DRproducto As DataRow
        Dim fila As Integer
        fila = detSimcard.Rows.Count + 1

        DRproducto = detSimcard.NewRow
        DRproducto("Lin") = fila
        detSimcard.Rows.Add(DRproducto)
        detSimcard.Rows(fila - 1).Item("CodProducto") = TextBox9.Tag
        detSimcard.Rows(fila - 1).Item("Descripcion") = TextBox10.Text
        detSimcard.Rows(fila - 1).Item("NUMSIMCARD") = TextBox22.Text
        detSimcard.Rows(fila - 1).Item("Cantidad") = 1
    End Sub

    Private Sub dgDsn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDsn.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim ht As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            Linea_6 = dgDsn(ht.Row, 0)
            dgDsn.Select(ht.Row)
            CargarLineaDsn()
        Catch
        Finally
        End Try

    End Sub

    Private Sub dgSimcard_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgSimcard.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim ht As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            Linea_7 = dgSimcard(ht.Row, 0)
            dgSimcard.Select(ht.Row)
            CargarLineaSimcard()
        Catch
        Finally
        End Try

    End Sub

    Private Sub _MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgTarjeta.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim ht As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            Linea_8 = dgTarjeta(ht.Row, 0)
            dgTarjeta.Select(ht.Row)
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

    Private Sub pbAgregarDsn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAgregarDsn.Click
        CargarDsn()
    End Sub

    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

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
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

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
        'Verificando que no se cargue un ESN existente en el sistema
        If TextBox21.Text.Trim.Length = 15 Then
            If Principal.funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN", TextBox21.Text.Trim.Replace("'", "''") + "'AND  CODPRODUCTO = " & TextBox9.Tag & "  AND ESTADO = 0 ----", Principal.EmpCodigo) > 0 Then
                Mensajes("Número de ESN ya se encuentra cargado en el Stock de Equipos...")
                TextBox21.Focus()
            Else
                CargarDsn()
            End If
        ElseIf TextBox21.Text.Trim.Length > 0 Then
            Principal.Mensaje("La serie debe tener más de 15 digitos", Nothing)
            TextBox21.Focus()
        End If
    End Sub

    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
        If TextBox22.Text.Trim.Length > 0 Then
            If Principal.funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD", TextBox22.Text.Trim.Replace("'", "''") + "' AND CODPRODUCTO = " & TextBox9.Tag & "  AND ESTADO = 0 ----", Principal.EmpCodigo) > 0 Then
                Mensajes("Número de Simcard ya se encuentra cargado en el Stock de Simcard's...")
                TextBox22.Focus()
                Exit Sub
            End If
            CargarSimCard()
        End If

    End Sub

    Private Sub EliminarESN()
        If detDsn.Rows.Count = 0 Then
            TextBox21.Focus()
            Exit Sub
        End If

        If Linea_6 = 0 Then Exit Sub
        Dim frm As New frmMensaje()
        frm.lblMensaje.Text = "Desea eliminar el Detalle " & detDsn.Rows(Linea_6 - 1).Item("ESN") & " "
        frm.ShowDialog()
        If frm.DialogResult() = System.Windows.Forms.DialogResult.Yes Then
            Dim Ds_Hijo As New DataSet()
            Dim FilaImplicita As Integer
            FilaImplicita = Linea_6 - 1
            detDsn.Rows(FilaImplicita).Delete()
            EstadoDetalle6 = 1
            Linea_6 = 0
            For FilaImplicita = 0 To detDsn.Rows.Count - 1
                If detDsn.Rows(FilaImplicita).RowState <> DataRowState.Deleted Then
                    detDsn.Rows(FilaImplicita).Item("Lin") = FilaImplicita + 1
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
        frm.Dispose()
    End Sub

    'Eliminación de Simcard
    Private Sub EliminarSimCard()
        If detSimcard.Rows.Count = 0 Then
            TextBox22.Focus()
            Exit Sub
        End If
        If Linea_7 = 0 Then Exit Sub
        Dim frm As New frmMensaje()
        frm.lblMensaje.Text = "Desea eliminar el Detalle " & detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD") & " "
        frm.ShowDialog()
        If frm.DialogResult() = System.Windows.Forms.DialogResult.Yes Then
            Dim FilaImplicita As Integer
            Dim Ds_Hijo As New DataSet()
            FilaImplicita = Linea_7 - 1
            detSimcard.Rows(FilaImplicita).Delete()
            EstadoDetalle7 = 1
            Linea_7 = 0
            For FilaImplicita = 0 To detSimcard.Rows.Count - 1
                If detSimcard.Rows(FilaImplicita).RowState <> DataRowState.Deleted Then
                    detSimcard.Rows(FilaImplicita).Item("Lin") = FilaImplicita + 1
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
        frm.Dispose()
    End Sub

    Private Sub EliminarTarjeta()
        If detTarjeta.Rows.Count = 0 Then
            TextBox5.Focus()
            Exit Sub
        End If
        If Linea_8 = 0 Then Exit Sub
        Dim frm As New frmMensaje()
        frm.lblMensaje.Text = "Desea eliminar el Detalle " & detTarjeta.Rows(Linea_8 - 1).Item("NumTpy") & " "
        frm.ShowDialog()
        If frm.DialogResult() = System.Windows.Forms.DialogResult.Yes Then
            Dim Ds_Hijo As New DataSet()
            Dim FilaImplicita As Integer
            FilaImplicita = Linea_8 - 1
            detTarjeta.Rows(FilaImplicita).Delete()
            EstadoDetalle8 = 1
            Linea_8 = 0
            For FilaImplicita = 0 To detTarjeta.Rows.Count - 1
                If detTarjeta.Rows(FilaImplicita).RowState <> DataRowState.Deleted Then
                    detTarjeta.Rows(FilaImplicita).Item("Lin") = FilaImplicita + 1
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
        frm.Dispose()
    End Sub

    Private Sub pbEliminarDsn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbEliminarDsn.Click
        EliminarESN()
    End Sub

    Private Sub Compra_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.F5 Then 'Nuevo Producto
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
        If e.KeyCode = Keys.F2 Then 'Nuevo Producto de Rango
            DeshabilitarPaneles()
            Panel9.Visible = True
            Panel9.BringToFront()
            cmdSalirRango.Focus()
        End If

        If e.KeyCode = Keys.F3 Then 'Detalle ESN
            DeshabilitarPaneles()
            Panel7.Visible = True
            Panel7.BringToFront()
            TextBox21.Enabled = False
            Button4.Focus()
        End If

        If e.KeyCode = Keys.F4 Then 'DetalleSimcard
            DeshabilitarPaneles()
            Panel8.Visible = True
            Panel8.BringToFront()
            TextBox22.Enabled = False
            Button6.Focus()
        End If
        If e.KeyCode = Keys.F8 Then
            If cmdFormaPago.Enabled = True Then cmdFormaPago_Click(Nothing, Nothing)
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
            End If
        End If


    End Sub

    Private Sub pbEliminarSimcard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbEliminarSimcard.Click
        'Eliminación de Simcard
        EliminarSimCard()
    End Sub

    Private Sub pbAgregarSimcard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAgregarSimcard.Click
        'Agregando Simcard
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
