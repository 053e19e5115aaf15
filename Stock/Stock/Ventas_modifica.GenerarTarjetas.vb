Imports System.Math
Imports VB = Microsoft.VisualBasic
Namespace Stock
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

    Private Function GenerarTarjetas() As Boolean
        Dim Resultado As Boolean
        Try
            Dim canceros, f As Integer
            Dim Cadena As String = ""
            Dim CodCompleto As Int64
            Dim CodCompleto2 As Int64
            If detTarjeta.Rows.Count = 0 Then
                MakeTableTarjetas()
            End If
            CodCompleto = Val(TextBox5.Text.Trim)
            TextBox20.Text = (Val(TextBox5.Text) + contador) - 1
            CodCompleto2 = Val(TextBox20.Text.Trim)
            Dim RangoactualEsta As String
            RangoactualEsta = ""
            RangoactualEsta = CargarTarjetasValidadas(TextBox9.Tag, TextBox5.Text.Trim, TextBox20.Text.Trim, (Val((TextBox20.Text.Trim)) - Val(TextBox5.Text.Trim)) + 1, TextBox35.Tag)
            If RangoactualEsta <> "0" Then
                MsgBox(RangoactualEsta, MsgBoxStyle.Critical, "Tarjetas")
                Resultado = False
            Else
                Dim sentpty As New SentTransferencias.Transferencias
                Dim dttpy1 As New DataTable
                Dim longit As Int64
                dttpy1 = sentpty.CargarTpyFacturadosVentasModifica(TextBox9.Tag, TextBox5.Text.Trim, TextBox20.Text.Trim, TextBox35.Tag)
                longit = dttpy1.Rows.Count
                If longit > 0 Then
                    MsgBox("Existen TPY Facturados en el rango Ingresado...", MsgBoxStyle.Information, "Atención")
                End If

                If EstadoDetalle3 = 2 Then
                    Cadena = ""
                    If CodCompleto.ToString.Trim.Length <> TextBox5.Text.Trim.Length Then
                        canceros = TextBox5.Text.Trim.Length - CodCompleto.ToString.Trim.Length
                        For f = 1 To canceros
                            Cadena = Cadena & "0"
                        Next
                    End If
                    Cadena = Cadena.Trim & CodCompleto.ToString.Trim
                    'DESDE
                    detTarjeta.Rows(Linea_3 - 1)("CodProducto") = TextBox5.Tag
                    detTarjeta.Rows(Linea_3 - 1)("CodSucursal") = TextBox35.Tag
                    detTarjeta.Rows(Linea_3 - 1)("NumTpy") = TextBox5.Text
                    detTarjeta.Rows(Linea_3 - 1)("Cantidad") = contador
                    detTarjeta.Rows(Linea_3 - 1)("CantidadTotal") = CantidadAux
                    detTarjeta.Rows(Linea_3 - 1)("DesdeCodigo") = Cadena.Trim()
                    'Hasta
                    Cadena = ""
                    If CodCompleto2.ToString.Trim.Length <> TextBox5.Text.Trim.Length Then
                        canceros = (TextBox5.Text.Trim.Length - CodCompleto2.ToString.Trim.Length)
                        For f = 1 To canceros
                            Cadena = Cadena & "0"
                        Next
                    End If
                    Cadena = Cadena.Trim & CodCompleto2.ToString.Trim
                    detTarjeta.Rows(Linea_3 - 1)("HastaCodigo") = Cadena.Trim()
                    detTarjeta.Rows(Linea_3 - 1)("CuatroPrimero") = TextBox5.Text.Trim
                    detTarjeta.Rows(Linea_3 - 1)("CuatroUltimo") = TextBox20.Text.Trim
                    detTarjeta.Rows(Linea_3 - 1)("Anteriores") = 1
                    detTarjeta.Rows(Linea_3 - 1)("Despues") = 1
                    Linea_3 = 0
                    EstadoDetalle3 = 0
                Else
                    Dim linea As Integer
                    linea = detTarjeta.Rows.Count + 1

                    Cadena = ""
                    ' insertar registro ingresado en el Grid
                    Dim drDetalleDeta As DataRow
                    drDetalleDeta = detTarjeta.NewRow()
                    drDetalleDeta.Item("Lin") = linea
                    detTarjeta.Rows.Add(drDetalleDeta)
                    'Desde
                    detTarjeta.Rows(linea - 1)("CodProducto") = TextBox9.Tag
                    detTarjeta.Rows(linea - 1)("CodSucursal") = TextBox35.Tag
                    If CodCompleto.ToString.Trim.Length <> TextBox5.Text.Trim.Length Then
                        canceros = TextBox5.Text.Trim.Length - CodCompleto.ToString.Trim.Length
                        For f = 1 To canceros
                            Cadena = Cadena & "0"
                        Next
                    End If
                    Cadena = Cadena.Trim & CodCompleto.ToString.Trim
                    detTarjeta.Rows(linea - 1)("NumTpy") = (TextBox5.Text.Trim)
                    detTarjeta.Rows(linea - 1)("Cantidad") = contador
                    detTarjeta.Rows(linea - 1)("CantidadTotal") = CantidadAux
                    detTarjeta.Rows(linea - 1)("DesdeCodigo") = Cadena.Trim()
                    'Hasta
                    Cadena = ""
                    If CodCompleto2.ToString.Trim.Length <> TextBox5.Text.Trim.Length Then
                        canceros = TextBox5.Text.Trim.Length - CodCompleto2.ToString.Trim.Length
                        For f = 1 To canceros
                            Cadena = Cadena & "0"
                        Next
                    End If
                    Cadena = Cadena.Trim & CodCompleto2.ToString.Trim
                    detTarjeta.Rows(linea - 1)("HastaCodigo") = Cadena.Trim()
                    detTarjeta.Rows(linea - 1)("CuatroPrimero") = TextBox5.Text.Trim
                    detTarjeta.Rows(linea - 1)("CuatroUltimo") = TextBox20.Text.Trim
                    detTarjeta.Rows(linea - 1)("Anteriores") = 1
                    detTarjeta.Rows(linea - 1)("Despues") = 1
                End If

                dgtarjetas.DataSource = detTarjeta
                MakeStyleTarjetas()
                Try
                    Dim fila As Integer
                    fila = detTarjeta.Rows.Count - 1
                    Dim aCell As DataGridCell = New DataGridCell(fila, 0)
                    dgtarjetas.CurrentCell = aCell
                Catch ex As Exception
                End Try
                Resultado = True
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Resultado = False
        End Try
        Return Resultado
    End Function

    Private Function MakeTableTarjetas()
        ' genera la tabla detTarjeta
        detTarjeta = New DataTable("Tarjeta")

        Dim col1 As DataColumn = New DataColumn("Lin", GetType(System.Int64))
        Dim col2 As DataColumn = New DataColumn("CodProducto", GetType(System.String))
        Dim col2a As DataColumn = New DataColumn("CodSucursal", GetType(System.String))
        Dim col3 As DataColumn = New DataColumn("NumTpy", GetType(System.String))
        Dim col4 As DataColumn = New DataColumn("Cantidad", GetType(System.String))
        Dim col5 As DataColumn = New DataColumn("CantidadTotal", GetType(System.String))
        Dim col6 As DataColumn = New DataColumn("DesdeCodigo", GetType(System.String))
        Dim col7 As DataColumn = New DataColumn("HastaCodigo", GetType(System.String))
        Dim col8 As DataColumn = New DataColumn("CuatroPrimero", GetType(System.String))
        Dim col9 As DataColumn = New DataColumn("CuatroUltimo", GetType(System.String))
        Dim col10 As DataColumn = New DataColumn("Anteriores", GetType(System.String))
        Dim col11 As DataColumn = New DataColumn("Despues", GetType(System.String))

        detTarjeta.Columns.Add(col1)
        detTarjeta.Columns.Add(col2)
        detTarjeta.Columns.Add(col2a)
        detTarjeta.Columns.Add(col3)
        detTarjeta.Columns.Add(col4)
        detTarjeta.Columns.Add(col5)
        detTarjeta.Columns.Add(col6)
        detTarjeta.Columns.Add(col7)
        detTarjeta.Columns.Add(col8)
        detTarjeta.Columns.Add(col9)
        detTarjeta.Columns.Add(col10)
        detTarjeta.Columns.Add(col11)

    End Function
    Private Function MakeStyleTarjetas()
        ' crea el estilo de la tabla
        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "Tarjeta"
        ts1.AlternatingBackColor = Color.LightGray
        ts1.AllowSorting = False


        Dim cs As New DataGridTextBoxColumn
        cs.MappingName = "Lin"
        cs.HeaderText = "Línea"
        cs.Width = 50
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "CodProducto"
        cs.HeaderText = "CodProducto"
        cs.Width = 0
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Descripcion"
        cs.HeaderText = "Descripcion"
        cs.Width = 0
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "DesdeCodigo"
        cs.HeaderText = "Desde"
        cs.Width = 95
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "HastaCodigo"
        cs.HeaderText = "Hasta"
        cs.Width = 95
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "CantidadTotal"
        cs.HeaderText = "Cantidad Total"
        cs.Width = 80
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Cantidad"
        cs.HeaderText = "Cantidad"
        cs.Width = Me.Width - 755
        ts1.GridColumnStyles.Add(cs)

        ts1.SelectionBackColor = Color.PaleGreen

        dgtarjetas.ReadOnly = True
        dgtarjetas.TableStyles.Clear()
        dgtarjetas.TableStyles.Add(ts1)

    End Function
    Private Function MakeTableTpy()
        ' genera la tabla detTpy
        detTpy = New DataTable("Tpy")

        Dim col1 As DataColumn = New DataColumn("Lin", GetType(System.Int64))
        Dim col2 As DataColumn = New DataColumn("CodTpy", GetType(System.String))
        Dim col3 As DataColumn = New DataColumn("CodProducto", GetType(System.String))
        Dim col4 As DataColumn = New DataColumn("NumTpy", GetType(System.String))
        Dim col5 As DataColumn = New DataColumn("Cantidad", GetType(System.String))
        detTpy.Columns.Add(col1)
        detTpy.Columns.Add(col2)
        detTpy.Columns.Add(col3)
        detTpy.Columns.Add(col4)
        detTpy.Columns.Add(col5)


    End Function
    Private Sub MakeDatasetTpy()
        Try
            Try
                Dim linea As Integer
                Dim drDetalle As DataRow

                linea = detTpy.Rows.Count + 1
                drDetalle = detTpy.NewRow
                detTpy.Rows.Add(drDetalle)
                detTpy.Rows(linea - 1)("Lin") = linea
                detTpy.Rows(linea - 1)("CodTpy") = CodTpy
                detTpy.Rows(linea - 1)("CodProducto") = CodProducto
                detTpy.Rows(linea - 1)("NumTpy") = NumTpy
                detTpy.Rows(linea - 1)("Cantidad") = cantidad
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        Finally
        End Try

    End Sub
    Private Function MakeStyleTpy()
        ' crea el estilo de la tabla
        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "Tpy"
        ts1.AlternatingBackColor = Color.LightGray
        ts1.AllowSorting = False

        Dim cs As New DataGridTextBoxColumn
        cs.MappingName = "Lin"
        cs.HeaderText = "Línea"
        cs.Width = 50
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "CodTpy"
        cs.HeaderText = "CodTpy"
        cs.Width = 90
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "CodProducto"
        cs.HeaderText = "CodProducto"
        cs.Width = 90
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "NumTpy"
        cs.HeaderText = "NumTpy"
        cs.Width = Me.Width - 390
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Cantidad"
        cs.HeaderText = "Cantidad"
        cs.Width = 40
        ts1.GridColumnStyles.Add(cs)

        ts1.SelectionBackColor = Color.PaleGreen

        dgTpy.ReadOnly = True
        dgTpy.TableStyles.Clear()
        dgTpy.TableStyles.Add(ts1)
    End Function

    Private Sub cmdCancelarTarjeta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarTarjeta.Click
        Panel4.Visible = False
        CapturarRangos()
        EstadoDetalle3 = 0
        If cmdGrabar.Enabled Then
            HabilitarPaneles()
            TextBox9.Focus()
        Else
            Panel2.Enabled = True
            cmdModificar.Focus()
        End If

    End Sub

    Private Sub cmdMostrarDetalles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarDetalles.Click
        If CodigProducto = 0 Then
            Exit Sub
        End If

        detRangoTpy = New DataTable("RangosTpy")
        If TextBox8.Text.Trim.Length > 0 Then
            detRangoTpy = sentVentas.CargarRangos(Val((TextBox1.Text)), CodigProducto, Rango1, Rango2)
            If detRangoTpy.Rows.Count > 0 Then
                dgRangoTpy.DataSource = detRangoTpy
                MakeStyleRangos()
            Else
                dgRangoTpy.DataSource = Nothing
            End If
        End If
        Panel7.Visible = True
        Label75.Text = detRangoTpy.Rows.Count
        Panel7.BringToFront()
        cmdAceptarTpy.Focus()
    End Sub

    Private Sub dgRangosGenerados_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgRangosGenerados.Navigate
        HabilitarPaneles()
        Panel6.Visible = False
        Panel7.Visible = False
        TextBox9.Focus()
    End Sub

    Private Sub dgRangosGenerados_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgRangosGenerados.MouseUp
        Dim ht As DataGrid.HitTestInfo
        Try
            ' Compute the location of the mouse click inside the DataGrid.
            ' hittest information.
            Dim grilla As DataGrid = sender

            ht = grilla.HitTest(e.X, e.Y)
            ' Compute the column the mouse was clicked on.
            CodigProducto = dgRangosGenerados(ht.Row, 2)
            Rango1 = dgRangosGenerados(ht.Row, 3)
            Rango2 = dgRangosGenerados(ht.Row, 4)
            dgRangosGenerados.Select(ht.Row)
            cmdMostrarDetalles.Enabled = True
            cmdMostrarDetalles.Focus()

        Catch ex As Exception

        End Try


    End Sub

    Private Sub cmdSalirRango_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalirRango.Click
        Panel6.Visible = False
        Panel7.Visible = False
        If cmdGrabar.Enabled Then
            HabilitarPaneles()
            TextBox9.Focus()
        Else
            Panel2.Enabled = True
            cmdModificar.Focus()
        End If

    End Sub

    Private Function MakeStyleRangos()
        ' crea el estilo de la tabla Rangos
        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "RangosTpy"
        ts1.AlternatingBackColor = Color.LightGray
        ts1.AllowSorting = False

        Dim cs As New DataGridTextBoxColumn
        cs = New DataGridTextBoxColumn
        cs.MappingName = "NumTpy"
        cs.HeaderText = "Número Tpy"
        cs.Width = Me.Width - 625

        ts1.GridColumnStyles.Add(cs)

        ts1.SelectionBackColor = Color.PaleGreen

        dgRangoTpy.ReadOnly = True
        dgRangoTpy.TableStyles.Clear()
        dgRangoTpy.TableStyles.Add(ts1)
    End Function

    Private Sub cmdAceptarTpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarTpy.Click
        Panel7.Visible = False
        cmdMostrarDetalles.Enabled = False
        cmdSalirRango.Focus()
    End Sub

    Private Sub cmdMostrarTPY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarTPY.Click
        Panel6.Visible = True
        Panel6.BringToFront()
        cmdSalirRango.Focus()
        cmdMostrarDetalles.Enabled = False
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Panel8.Visible = False
        MostrarPanel = False
        If cmdGrabar.Enabled Then
            HabilitarPaneles()
            TextBox9.Focus()
        Else
            Panel2.Enabled = True
            cmdModificar.Focus()

        End If

    End Sub


    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If cmdGrabar.Enabled = False Then
            Panel8.Visible = False
            MostrarPanel = False
            HabilitarPaneles()
            TextBox9.Focus()
        Else
            If detDsn.Rows.Count = 0 Then
                Mensaje("El EQUIPO no tiene número de serie, ingrese el ESN", WinPopup1)
                TextBox21.Focus()
            Else
                Panel8.Visible = False
                MostrarPanel = False
                If cmdGrabar.Enabled Then
                    HabilitarPaneles()
                    TextBox9.Focus()
                Else
                    Panel2.Enabled = True
                    cmdModificar.Focus()

                End If
            End If
        End If
    End Sub

    Private Sub pbEliminarDsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarDsn.Click
        EliminarESN()
    End Sub
    Private Sub EliminarESN()
        If detDsn.Rows.Count = 0 Then
            TextBox21.Focus()
        Else
            If Linea_6 <> 0 Then
                Dim frmMensaje As New Stock.frmMensaje

                frmMensaje.lblMensaje.Text = "Desea eliminar el Detalle " & detDsn.Rows(Linea_6 - 1)("ESN") & " "
                frmMensaje.ShowDialog()
                If frmMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                    Dim i As Integer
                    Dim dsdel As New DataSet

                    'eliminar linea
                    i = Linea_6 - 1
                    detDsn.Rows(i).Delete()
                    EstadoDetalle6 = 0
                    Linea_6 = 0
                    For i = 0 To detDsn.Rows.Count - 1
                        detDsn.Rows(i)("Lin") = i + 1
                    Next i

                    If detDsn.Rows.Count = 0 Then

                        dgDsn.TableStyles.Clear()
                        dgDsn.DataSource = Nothing
                        dgEsn.DataSource = Nothing
                    End If
                    MakeStyleDSN()
                    MakeStyleESN()

                    TextBox21.Text = ""
                    TextBox21.Focus()
                Else
                    EstadoDetalle6 = 2
                End If
                frmMensaje.Dispose()
            End If
        End If
    End Sub
    Private Function MakeStyleDSN()
        ' crea el estilo de la tabla
        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "detDsn"
        ts1.AlternatingBackColor = Color.LightGray
        ts1.AllowSorting = False

        Dim cs As New DataGridTextBoxColumn
        cs.MappingName = "Lin"
        cs.HeaderText = "Línea"
        cs.Width = 50
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "CodProducto"
        cs.HeaderText = "CodProducto"
        cs.Width = 0
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Descripcion"
        cs.HeaderText = "Descripcion"
        cs.Width = 0
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "ESN"
        cs.HeaderText = "ESN"
        cs.Width = Me.Width - 395
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Cantidad"
        cs.HeaderText = "Cantidad"
        cs.Width = 55
        ts1.GridColumnStyles.Add(cs)

        ts1.SelectionBackColor = Color.PaleGreen


        dgDsn.ReadOnly = True
        dgDsn.TableStyles.Clear()
        dgDsn.TableStyles.Add(ts1)

    End Function
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        If TextBox21.Text.Trim.Length > 0 Then
            TextBox21.Tag = funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & TextBox21.Text.Trim.Replace("'", "''") & "' AND CODSUCURSAL = " & TextBox35.Tag & " AND ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " ----", "", EmpCodigo)
            If TextBox21.Tag = 0 Then
                Mensajes("El  ESN " & TextBox21.Text.Trim & " no existe...")
                TextBox21.Focus()
            Else
                Dim codprod As Long

                codprod = TextBox9.Tag
                CargarDsn()
                If detDsn.Rows.Count = 0 Then
                    Mensajes("El EQUIPO no tiene número de serie, ingrese el ESN")
                    TextBox21.Focus()
                Else
                End If
            End If
        Else
        End If
    End Sub
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If TextBox21.Text.Trim.Length = 0 Then
                Button4.Focus()
            Else
                pbAgregarDsn.Focus()
            End If

        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("EQUIPOSSTOCK E INNER JOIN PRODUCTOS P ON E.CODPRODUCTO = P.CODPRODUCTO  LEFT OUTER JOIN COMPRAS C ON E.CODCOMPRA = C.CODCOMPRA ", "P.DESPRODUCTO", "E.CODEQUIPO", "ESN", "Buscar ESN", "E.CODSUCURSAL = " & TextBox35.Tag & " AND E.ESTADO = 0 AND E.CODPRODUCTO  = " & TextBox9.Tag & " ---- ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox21.Tag = Val(Campo_clave_tablas)
                TextBox21.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


End Class
End Namespace
