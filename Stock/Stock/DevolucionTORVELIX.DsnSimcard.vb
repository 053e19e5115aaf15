Imports SentDevolucion.Devolucion
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class DevolucionTORVELIX
    Inherits System.Windows.Forms.Form

    'EstadoDetalle: 2 - Actualizar Registro
#Region "Funciones"

#Region "Dsn"

    Private Sub CargarDsn()
        If TextBox21.Text.Trim.Length = 0 Then
            TextBox21.Focus()
            Exit Sub
        End If

        If TextBox21.Text.Trim.Length > 0 And TextBox21.Text.Trim.Length < 10 Then
            Mensajes("El ESN debe tener al menos 10 digitos...")
            TextBox21.Focus()
            Exit Sub
        End If

        detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""
        If detDsn.DefaultView.Count = CantidadAux And EstadoDetalle6 = 0 Then
            Mensajes("La cantidad de ESN cargada no puede superar a la Cantidad de Devolución...")
            detDsn.DefaultView.RowFilter = ""
            TextBox21.Text = ""
            TextBox21.Focus()
            Exit Sub
        Else
            detDsn.DefaultView.RowFilter = ""
            Dim cont As Long
            For cont = 0 To detDsn.Rows.Count - 1
                If TextBox21.Text = detDsn.Rows(cont).Item("ESN") Then
                    Mensajes("ESN ya fue cargado en el detalle...")
                    TextBox21.Focus()
                    Exit Sub
                End If
            Next
            MakeDataseDsn()
            MakeStyleDSN()
            dgDsn.DataSource = detDsn
            TextBox21.Text = ""
            TextBox21.Focus()
        End If
    End Sub

    Private Sub MakeDataseDsn()
        If detDsn.Rows.Count = 0 Then
            Call MakeTableDsn()
        End If

        If EstadoDetalle6 = 2 Then
            ''Actualizar'
            detDsn.Rows(Linea_6 - 1).Item("CodProducto") = Panel8.Tag
            detDsn.Rows(Linea_6 - 1).Item("CodDsn") = TextBox21.Tag
            detDsn.Rows(Linea_6 - 1).Item("Descripcion") = TextBox10.Text
            detDsn.Rows(Linea_6 - 1).Item("ESN") = TextBox21.Text
            detDsn.Rows(Linea_6 - 1).Item("Cantidad") = 1
            Linea_6 = 0
            EstadoDetalle6 = 0
        Else
            Dim row As DataRow
            Dim itm As Integer
            itm = detDsn.Rows.Count + 1
            row = detDsn.NewRow
            row("Lin") = itm
            detDsn.Rows.Add(row)
            detDsn.Rows(itm - 1).Item("CodProducto") = TextBox9.Tag
            detDsn.Rows(itm - 1).Item("CodDsn") = TextBox21.Tag
            detDsn.Rows(itm - 1).Item("Descripcion") = TextBox10.Text
            detDsn.Rows(itm - 1).Item("ESN") = TextBox21.Text
            detDsn.Rows(itm - 1).Item("Cantidad") = 1
        End If
    End Sub

    Private Function MakeTableDsn()
        detDsn = New DataTable("detEsn")
        Dim cLinea As New DataColumn("Lin", GetType(System.Int64))
        Dim cCodDsn As New DataColumn("CodDsn", GetType(String))
        Dim cCodProducto As New DataColumn("CodProducto", GetType(String))
        Dim cDescripcion As New DataColumn("Descripcion", GetType(String))
        Dim cESN As New DataColumn("ESN", GetType(String))
        Dim cCantidad As New DataColumn("Cantidad", GetType(String))

        detDsn.Columns.Add(cLinea)
        detDsn.Columns.Add(cCodProducto)
        detDsn.Columns.Add(cCodDsn)

        detDsn.Columns.Add(cDescripcion)
        detDsn.Columns.Add(cESN)
        detDsn.Columns.Add(cCantidad)

    End Function

    Private Function MakeStyleDSN()
        Dim TableStyle As New DataGridTableStyle
        TableStyle.MappingName = "detEsn"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False

        Dim ColStyle As DataGridTextBoxColumn

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Lin"
        ColStyle.HeaderText = "Línea"
        ColStyle.Width = 50
        TableStyle.GridColumnStyles.Add(ColStyle)

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "CodProducto"
        ColStyle.HeaderText = "CodProducto"
        ColStyle.Width = 0
        TableStyle.GridColumnStyles.Add(ColStyle)

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Descripcion"
        ColStyle.HeaderText = "Descripcion"
        ColStyle.Width = 0
        TableStyle.GridColumnStyles.Add(ColStyle)

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "ESN"
        ColStyle.HeaderText = "ESN"
        ColStyle.Width = Me.Width - 520
        TableStyle.GridColumnStyles.Add(ColStyle)

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Cantidad"
        ColStyle.HeaderText = "Cantidad"
        ColStyle.Width = 55
        TableStyle.GridColumnStyles.Add(ColStyle)

        TableStyle.SelectionBackColor = Color.PaleGreen
        dgDsn.ReadOnly = True
        dgDsn.TableStyles.Clear()
        dgDsn.TableStyles.Add(TableStyle)
    End Function

#End Region

#Region "Generales"

    Private Sub DeshabilitarPaneles()
        TextBox11.Enabled = False
        TextBox2.Enabled = False
        TextBox3.Enabled = False
        TextBox4.Enabled = False
        Fecha1.Enabled = False
        TextBox6.Enabled = False
        TextBox7.Enabled = False
        TextBox8.Enabled = False
        TextBox13.Enabled = False
        TextBox9.Enabled = False
        TextBox10.Enabled = False
        TxtMoneda3.Enabled = False
        TxtMoneda4.Enabled = False
        TxtMoneda6.Enabled = False
        dgDetalle.Enabled = False
        Panel2.Enabled = False
    End Sub

    Private Sub HabilitarPaneles()
        TextBox11.Enabled = True
        TextBox2.Enabled = True
        TextBox3.Enabled = True
        TextBox4.Enabled = True
        Fecha1.Enabled = True
        TextBox6.Enabled = True
        TextBox7.Enabled = True
        TextBox8.Enabled = True
        TextBox13.Enabled = True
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

    Private Sub DesHabilitarShow()
        cmdMostrarTPY.Enabled = False
        cmdMostrarSimcard.Enabled = False
        CmdMostrarESN.Enabled = False
    End Sub

    Private Sub HabilitarShow()
        cmdMostrarTPY.Enabled = True
        cmdMostrarSimcard.Enabled = True
        CmdMostrarESN.Enabled = True
    End Sub

#End Region

#Region "Evento"
    Private Sub CmdMostrarESN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMostrarESN.Click
        Call DeshabilitarPaneles()
        Panel8.Visible = True
        Panel8.BringToFront()
        TextBox21.Enabled = False
        Button4.Focus()
    End Sub
#End Region

#Region "Bind"
    Private Sub CargarDsnBinds()
        If Me.TextBox1.Text.Trim.Length > 0 Then
            detDsn = sentDevolucion.CargarDsn(CLng(Me.TextBox1.Text))
            If detDsn.Rows.Count > 0 Then
                dgDsn.DataSource = detDsn
                Call MakeStyleDSN()
            Else
                dgDsn.DataSource = Nothing
            End If
        End If
    End Sub

    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)

        If intKeyAscii = 13 Then 'si es un enter presionado'
            If TextBox21.Text.Trim.Length = 0 Then
                Button4.Focus()
            Else
                pbAgregarDsn.Focus()
            End If

        End If
        If intKeyAscii = 42 Then 'si se presiono asterisco = buscar comprobante'
            If TextBox7.Tag > 0 Then
                Call MdBuscador.Buscar_Tabla("EQUIPOSSTOCK E LEFT OUTER JOIN VENTAS V ON E.CODVENTA = V.CODVENTA", "ISNULL(CONVERT(VARCHAR(10),V.FECHAVENTA,103),'')", "E.CODEQUIPO", "ESN", "Buscar ESN", "E.ESTADO = 1 AND E.CODPRODUCTO = " & TextBox9.Tag & " AND E.CODVENTA = " & TextBox7.Tag & " ---- ", "", "", "", "", "", "", "", "", "", "", "")
            Else
                Call MdBuscador.Buscar_Tabla("EQUIPOSSTOCK E LEFT OUTER JOIN VENTAS V ON E.CODVENTA = V.CODVENTA", "ISNULL(CONVERT(VARCHAR(10),V.FECHAVENTA,103),'')", "E.CODEQUIPO", "ESN", "Buscar ESN", "E.ESTADO = 1 AND E.CODPRODUCTO = " & TextBox9.Tag & " AND E.CODVENTA IS NOT NULL ---- ", "", "", "", "", "", "", "", "", "", "", "")
            End If

            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox21.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox21.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If intKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        If TextBox21.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & Me.TextBox21.Text.Trim.Replace("'", "''") & "' AND ESTADO =  1 AND CODPRODUCTO = " & TextBox9.Tag & " AND CODVENTA IS NOT NULL----- ", "", "") > 0 Then
                If TextBox7.Text.Trim.Length > 0 Then
                    TextBox21.Tag = funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & Me.TextBox21.Text.Trim.Replace("'", "''") & "' AND ESTADO = 1 AND  CODPRODUCTO = " & TextBox9.Tag & " AND CODVENTA = " & TextBox7.Tag & " ----", "", EmpCodigo)
                Else
                    Me.TextBox21.Tag = funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & Me.TextBox21.Text.Trim.Replace("'", "''") & "' AND ESTADO = 1 AND  CODPRODUCTO = " & TextBox9.Tag & " AND CODVENTA IS NOT NULL  ----", "", EmpCodigo)
                End If

                If TextBox21.Tag = 0 Then
                    If TextBox7.Text.Trim.Length > 0 Then
                        Mensajes("El  ESN " & TextBox21.Text.Trim & "  no pertenece a la Factura de Referencia ")
                    Else
                        Mensajes("El  ESN " & TextBox21.Text.Trim & " no existe o no ha sido vendido aún ")
                    End If
                    Me.TextBox21.Focus()
                    Exit Sub
                End If
            Else
                Me.TextBox21.Tag = 0
                Mensajes("El  ESN " & TextBox21.Text.Trim & " no existe o no ha sido vendido aún ")
                Me.TextBox21.Focus()
                Exit Sub
            End If
            Me.CargarDsn()
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)

        If intKeyAscii = 13 Then 'si es un enter presionado'
            Button6.Focus()
        End If
        If intKeyAscii = 42 Then 'si se presiono asterisco = buscar comprobante'
            If TextBox7.Text.Trim.Length > 0 Then
                Call MdBuscador.Buscar_Tabla("SIMCCARDSTOCK S LEFT OUTER JOIN VENTAS V   ON S.CODVENTA = V.CODVENTA", "ISNULL(CONVERT(VARCHAR(10),V.FECHAVENTA,103),'')", "S.CODSIMCARD", "S.NUMSINCARD", "Buscar SIMCARD", "S.ESTADO = 1 AND S.CODPRODUCTO = " & TextBox9.Tag & "  AND S.CODVENTA = " & TextBox7.Tag & " ----AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            Else
                Call MdBuscador.Buscar_Tabla("SIMCCARDSTOCK S LEFT OUTER JOIN VENTAS V   ON S.CODVENTA = V.CODVENTA", "ISNULL(CONVERT(VARCHAR(10),V.FECHAVENTA,103),'')", "S.CODSIMCARD", "S.NUMSINCARD", "Buscar SIMCARD", "S.ESTADO = 1 AND S.CODPRODUCTO = " & TextBox9.Tag & "  AND S.CODVENTA IS NOT NULL ----AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            End If

            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox5.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox5.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If intKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD = '" & Me.TextBox5.Text.Trim.Replace("'", "''") & "' AND ESTADO = 1 AND  CODPRODUCTO = " & TextBox9.Tag & "  AND CODVENTA IS NOT NULL ----- ", "", "") > 0 Then
                If TextBox7.Tag > 0 Then
                    TextBox5.Tag = funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD = '" & Me.TextBox5.Text.Trim.Replace("'", "''") & "' AND ESTADO = 1 AND  CODPRODUCTO = " & TextBox9.Tag & "  AND CODVENTA = " & TextBox7.Tag & "  ----", "", EmpCodigo)
                Else
                    TextBox5.Tag = funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD = '" & Me.TextBox5.Text.Trim.Replace("'", "''") & "' AND ESTADO = 1 AND CODPRODUCTO = " & TextBox9.Tag & "  AND CODVENTA IS NOT NULL  ----", "", EmpCodigo)
                End If

                If TextBox5.Tag = 0 Then
                    If TextBox7.Tag > 0 Then
                        Mensajes("Simcard" & TextBox5.Text.Trim & "  no pertenece a la Factura de Referencia")
                    Else
                        Mensajes("Simcard " & TextBox5.Text.Trim & " no existe o no se ha vendido aún ")
                    End If
                    Me.TextBox5.Focus()
                    Exit Sub
                End If
            Else
                Me.TextBox5.Tag = 0
                Mensajes("Simcard " & TextBox5.Text.Trim & " no existe o no se ha vendido aún ")
                Me.TextBox5.Focus()
                Exit Sub
            End If
            Call CargarSimCard()
        End If
    End Sub

    Private Sub pbAgregarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAgregarSimcard.Click
        Call CargarSimCard()
    End Sub

    Private Sub CargarSimCard()
        If TextBox5.Text.Trim.Length = 0 Then
            TextBox5.Focus()
            Exit Sub
        Else

            detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""
            If detSimcard.DefaultView.Count = CantidadAux And EstadoDetalle7 = 0 Then
                Mensajes("La cantidad de SimCard cargada no puede superar a la Cantidad de Devolucion...")
                TextBox5.Text = ""
                TextBox5.Focus()
                detSimcard.DefaultView.RowFilter = ""
                dgSimcard.DataSource = detSimcard
                Exit Sub
            Else
                Dim cont As Integer
                For cont = 0 To detSimcard.Rows.Count - 1
                    If TextBox5.Text = detSimcard.Rows(cont).Item("NUMSIMCARD") Then
                        Mensajes("SIMCARD ya fue cargado en el detalle...")
                        detSimcard.DefaultView.RowFilter = ""
                        TextBox5.Focus()
                        Exit Sub
                    End If
                Next

                detSimcard.DefaultView.RowFilter = ""
                MakeDataseSimCard()
                MakeStyleSimcard()
                dgSimcard.DataSource = detSimcard
                TextBox5.Text = ""
                TextBox5.Focus()
            End If

        End If
    End Sub

    Private Sub MakeDataseSimCard()
        If detSimcard.Rows.Count = 0 Then
            Call MakeTableSimcard()
        End If

        If EstadoDetalle7 = 2 Then
            ''Actualizar'
            detSimcard.Rows(Linea_7 - 1).Item("CodProducto") = Panel9.Tag
            detSimcard.Rows(Linea_7 - 1).Item("CodSimcard") = TextBox5.Tag
            detSimcard.Rows(Linea_7 - 1).Item("Descripcion") = TextBox10.Text
            detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD") = TextBox5.Text
            detSimcard.Rows(Linea_7 - 1).Item("Cantidad") = 1
            detSimcard.Rows(Linea_7 - 1).Item("NumTelefono") = ""
            Linea_7 = 0
            EstadoDetalle7 = 0
        Else
            Dim row As DataRow
            Dim itm As Integer

            itm = detSimcard.Rows.Count + 1
            row = detSimcard.NewRow
            row("Lin") = itm
            detSimcard.Rows.Add(row)
            detSimcard.Rows(itm - 1).Item("CodProducto") = TextBox9.Tag
            detSimcard.Rows(itm - 1).Item("CodSimcard") = TextBox5.Tag
            detSimcard.Rows(itm - 1).Item("Descripcion") = TextBox10.Text
            detSimcard.Rows(itm - 1).Item("NUMSIMCARD") = TextBox5.Text
            detSimcard.Rows(itm - 1).Item("Cantidad") = 1
            detSimcard.Rows(itm - 1).Item("NumTelefono") = ""
        End If
    End Sub

    Private Function MakeTableSimcard()
        detSimcard = New DataTable("SimCard")
        Dim cLinea As New DataColumn("Lin", GetType(System.Int64))
        Dim cCodSimcard As New DataColumn("CodSimcard", GetType(String))
        Dim cCodProducto As New DataColumn("CodProducto", GetType(String))
        Dim cDescripcion As New DataColumn("Descripcion", GetType(String))
        Dim cNUMSIMCARD As New DataColumn("NUMSIMCARD", GetType(String))
        Dim cCantidad As New DataColumn("Cantidad", GetType(String))
        Dim cNumTelefono As New DataColumn("NumTelefono", GetType(String))

        detSimcard.Columns.Add(cLinea)
        detSimcard.Columns.Add(cCodSimcard)
        detSimcard.Columns.Add(cCodProducto)
        detSimcard.Columns.Add(cDescripcion)
        detSimcard.Columns.Add(cNUMSIMCARD)
        detSimcard.Columns.Add(cCantidad)
        detSimcard.Columns.Add(cNumTelefono)

    End Function

    Private Function MakeStyleSimcard()
        Dim TableStyle As New DataGridTableStyle
        TableStyle.MappingName = "SimCard"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False

        Dim ColStyle As DataGridTextBoxColumn

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Lin"
        ColStyle.HeaderText = "Línea"
        ColStyle.Width = 50
        TableStyle.GridColumnStyles.Add(ColStyle)

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "CodProducto"
        ColStyle.HeaderText = "CodProducto"
        ColStyle.Width = 0
        TableStyle.GridColumnStyles.Add(ColStyle)

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Descripcion"
        ColStyle.HeaderText = "Descripcion"
        ColStyle.Width = 0
        TableStyle.GridColumnStyles.Add(ColStyle)

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "NUMSIMCARD"
        ColStyle.HeaderText = "Número"
        ColStyle.Width = Me.Width - 520
        TableStyle.GridColumnStyles.Add(ColStyle)

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Cantidad"
        ColStyle.HeaderText = "Cantidad"
        ColStyle.Width = 55
        TableStyle.GridColumnStyles.Add(ColStyle)

        TableStyle.SelectionBackColor = Color.PaleGreen
        dgSimcard.ReadOnly = True
        dgSimcard.TableStyles.Clear()
        dgSimcard.TableStyles.Add(TableStyle)

    End Function

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Call HabilitarPaneles()
        Panel9.Visible = False
        TextBox9.Focus()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Call HabilitarPaneles()
        Panel9.Visible = False
        Panel9.BringToFront()
        TextBox9.Focus()
    End Sub
#End Region

#Region "Eliminaciones"
    Private Sub pbEliminarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarSimcard.Click
        Call EliminarSimCard()
    End Sub

    Private Sub EliminarSimCard()
        If detSimcard.Rows.Count = 0 Then
            Me.TextBox5.Focus()
            Exit Sub
        End If
        If Linea_7 <> 0 Then
            Dim d6 As New frmMensaje
            d6.lblMensaje.Text = "Desea eliminar el Detalle " & detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD") & " "
            d6.ShowDialog()
            If d6.DialogResult = Windows.Forms.DialogResult.Yes Then     ' Se determinó si Yes
                Dim cont As Integer
                Dim dts As New DataSet
                cont = Linea_7 - 1
                detSimcard.Rows(cont).Delete()

                EstadoDetalle7 = 1
                Linea_7 = 0
                cont = 0

                For cont = 0 To detSimcard.Rows.Count - 1
                    If detSimcard.Rows(cont).RowState <> DataRowState.Deleted Then
                        detSimcard.Rows(cont).Item("Lin") = cont + 1
                    End If
                Next
                If detSimcard.Rows.Count = 0 Then
                    dgSimcard.TableStyles.Clear()
                    dgSimcard.DataSource = Nothing
                End If
                Call MakeStyleSimcard()
                Me.TextBox5.Text = ""
                Me.TextBox5.Focus()

            Else    ' En caso contrario.
                EstadoDetalle7 = 2
            End If
            d6.Dispose()
        End If
    End Sub

#End Region

    Private Sub cmdMostrarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarSimcard.Click
        Call DeshabilitarPaneles()
        Panel9.Visible = True
        Panel9.BringToFront()
        TextBox5.Enabled = False
        Button6.Focus()
    End Sub

    Private Sub CargarSimCardBinds()
        If TextBox1.Text.Trim.Length > 0 Then
            detSimcard = sentDevolucion.CargarSimCard(CLng(Me.TextBox1.Text))
            If detSimcard.Rows.Count > 0 Then
                dgSimcard.DataSource = detSimcard
                Call MakeStyleSimcard()
            Else
                dgSimcard.DataSource = Nothing
            End If
        End If
    End Sub
#End Region

    Private Sub cmdCancelarTpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarTpy.Click
        Call HabilitarPaneles()
        Panel1.Visible = False
        Panel1.BringToFront()
        TextBox9.Focus()
    End Sub

    Private Sub cmdAceptarTpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarTpy.Click
        Call HabilitarPaneles()
        Panel1.Visible = False
        TextBox9.Focus()
    End Sub
    Private Sub pbAgregarTpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAgregarTpy.Click
        Call CargarTpy()
    End Sub

    Private Sub pbEliminarTpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarTpy.Click
        Call EliminarTpy()
    End Sub


End Class
End Namespace
